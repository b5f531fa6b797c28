' Stand-in for AngstDumpsGradeLib.dll (menu "SAS/SDS检测"): the public Zung self-rating anxiety
' scale (SAS) and depression scale (SDS) for the chosen patient, answered and scored on a form.
' Nothing is written to the database.

Namespace Global.AngstDumpsGradeLib

    Public Class AngstDumpsGrade

        Public Shared ReadOnly SAS_Items() As String = {
            "我觉得比平常容易紧张和着急",
            "我无缘无故地感到害怕",
            "我容易心里烦乱或觉得惊恐",
            "我觉得我可能将要发疯",
            "我觉得一切都很好，也不会发生什么不幸",
            "我手脚发抖打颤",
            "我因为头痛、颈痛和背痛而苦恼",
            "我感觉容易衰弱和疲乏",
            "我觉得心平气和，并且容易安静坐着",
            "我觉得心跳得很快",
            "我因为一阵阵头晕而苦恼",
            "我有晕倒发作，或觉得要晕倒似的",
            "我呼气吸气都感到很容易",
            "我手脚麻木和刺痛",
            "我因为胃痛和消化不良而苦恼",
            "我常常要小便",
            "我的手常常是干燥温暖的",
            "我脸红发热",
            "我容易入睡并且一夜睡得很好",
            "我做恶梦"}

        Public Shared ReadOnly SDS_Items() As String = {
            "我觉得闷闷不乐，情绪低沉",
            "我觉得一天之中早晨最好",
            "我一阵阵哭出来或觉得想哭",
            "我晚上睡眠不好",
            "我吃得跟平常一样多",
            "我与异性密切接触时和以往一样感到愉快",
            "我发觉我的体重在下降",
            "我有便秘的苦恼",
            "我心跳比平常快",
            "我无缘无故地感到疲乏",
            "我的头脑跟平常一样清楚",
            "我觉得经常做的事情并没有困难",
            "我觉得不安而平静不下来",
            "我对将来抱有希望",
            "我比平常容易生气激动",
            "我觉得作出决定是容易的",
            "我觉得自己是个有用的人，有人需要我",
            "我的生活过得很有意思",
            "我认为如果我死了别人会生活得好些",
            "平常感兴趣的事我仍然照样感兴趣"}

        ' Items (1-based) worded positively, scored 5 - answer.
        Private Shared ReadOnly SAS_Reverse() As Integer = {5, 9, 13, 17, 19}
        Private Shared ReadOnly SDS_Reverse() As Integer = {2, 5, 6, 11, 12, 14, 16, 17, 18, 20}

        ''' <summary>
        ''' Shows both scales for the patient in strPatientInfo (0 hospital title, 1 patient number,
        ''' 2 name, 3 gender, 4 age). "SADS", the only type the program passes, names both scales.
        ''' </summary>
        Public Sub frmAngstdumpsGradeShow(ByVal cnn As OleDbConnection, ByVal strGradeType As String, ByVal strPatientInfo() As String)
            Using frm As New frmAngstDumpsGrade(strPatientInfo)
                frm.ShowDialog()
            End Using
        End Sub

        ''' <summary>
        ''' Raw score of one scale ("SAS" or "SDS") from its 20 answers in item order, each 1 to 4
        ''' (1 没有或很少时间 … 4 绝大部分或全部时间).
        ''' </summary>
        Public Shared Function RawScore(ByVal iAnswers() As Integer, ByVal strScale As String) As Integer
            Dim iReverse() As Integer
            Select Case strScale
                Case "SAS"
                    iReverse = SAS_Reverse
                Case "SDS"
                    iReverse = SDS_Reverse
                Case Else
                    Throw New ArgumentException("量表应为SAS或SDS", "strScale")
            End Select
            If iAnswers.Length <> 20 Then Throw New ArgumentException("量表共20题", "iAnswers")
            Dim iSum As Integer = 0
            For i As Integer = 0 To 19
                If iAnswers(i) < 1 OrElse iAnswers(i) > 4 Then Throw New ArgumentOutOfRangeException("iAnswers", "第" & (i + 1) & "题的答案应为1至4")
                If Array.IndexOf(iReverse, i + 1) >= 0 Then
                    iSum += 5 - iAnswers(i)
                Else
                    iSum += iAnswers(i)
                End If
            Next
            Return iSum
        End Function

        ''' <summary>Standard score: the integer part of raw score × 1.25.</summary>
        Public Shared Function StandardScore(ByVal iAnswers() As Integer, ByVal strScale As String) As Integer
            Return CInt(Int(RawScore(iAnswers, strScale) * 1.25))
        End Function

    End Class

End Namespace
