' Part of the stand-in for AngstDumpsGradeLib.dll: the form with the SAS and SDS items.
' Each answer updates the scores shown at the bottom.
Namespace Global.AngstDumpsGradeLib

    Friend Class frmAngstDumpsGrade
        Inherits Form

        Private Shared ReadOnly strChoices() As String = {"没有或很少时间", "小部分时间", "相当多时间", "绝大部分或全部时间"}
        Private ReadOnly iSAS(19) As Integer
        Private ReadOnly iSDS(19) As Integer
        Private ReadOnly labSAS As New Label
        Private ReadOnly labSDS As New Label

        Public Sub New(ByVal strPatientInfo() As String)
            Me.Text = "焦虑抑郁自评(SAS/SDS)"
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(900, 680)
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False

            Dim labHospital As New Label
            labHospital.Text = strPatientInfo(0)
            labHospital.Font = New Font(Me.Font.FontFamily, 14, FontStyle.Bold)
            labHospital.TextAlign = ContentAlignment.MiddleCenter
            labHospital.Dock = DockStyle.Top
            labHospital.Height = 36

            Dim labPatient As New Label
            labPatient.Text = "病人编号：" & strPatientInfo(1) & "    姓名：" & strPatientInfo(2) & "    性别：" & strPatientInfo(3) & "    年龄：" & strPatientInfo(4)
            labPatient.TextAlign = ContentAlignment.MiddleCenter
            labPatient.Dock = DockStyle.Top
            labPatient.Height = 28

            Dim tabScale As New TabControl
            tabScale.Dock = DockStyle.Fill
            tabScale.TabPages.Add(NewScalePage("焦虑自评量表(SAS)", AngstDumpsGrade.SAS_Items, iSAS))
            tabScale.TabPages.Add(NewScalePage("抑郁自评量表(SDS)", AngstDumpsGrade.SDS_Items, iSDS))

            Dim pnlBottom As New Panel
            pnlBottom.Dock = DockStyle.Bottom
            pnlBottom.Height = 64
            labSAS.SetBounds(12, 8, 700, 22)
            labSDS.SetBounds(12, 34, 700, 22)
            Dim btnClose As New Button
            btnClose.Text = "关闭"
            btnClose.SetBounds(800, 18, 80, 28)
            btnClose.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            btnClose.DialogResult = DialogResult.Cancel
            pnlBottom.Controls.AddRange(New Control() {labSAS, labSDS, btnClose})
            Me.CancelButton = btnClose

            ' Docking runs from the last control added: title, patient line, bottom panel, then the tabs fill the rest.
            Me.Controls.AddRange(New Control() {tabScale, pnlBottom, labPatient, labHospital})
            ShowScores()
        End Sub

        Private Function NewScalePage(ByVal strTitle As String, ByVal strItems() As String, ByVal iAnswers() As Integer) As TabPage
            Dim page As New TabPage(strTitle)
            page.AutoScroll = True
            Dim labNote As New Label
            labNote.Text = "请仔细阅读每一条，根据您最近一星期的实际感觉，选择最适合的一项。"
            labNote.SetBounds(8, 8, 840, 22)
            page.Controls.Add(labNote)
            For i As Integer = 0 To strItems.Length - 1
                Dim pnlRow As New Panel
                pnlRow.SetBounds(8, 36 + i * 30, 850, 28)
                Dim labItem As New Label
                labItem.Text = (i + 1).ToString & ". " & strItems(i)
                labItem.SetBounds(0, 4, 330, 22)
                pnlRow.Controls.Add(labItem)
                For k As Integer = 0 To 3
                    Dim rb As New RadioButton
                    rb.Text = strChoices(k)
                    rb.SetBounds(335 + k * 128, 2, 126, 24)
                    rb.Tag = New Object() {iAnswers, i, k + 1}
                    AddHandler rb.CheckedChanged, AddressOf rbChoice_CheckedChanged
                    pnlRow.Controls.Add(rb)
                Next
                page.Controls.Add(pnlRow)
            Next
            Return page
        End Function

        Private Sub rbChoice_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim rb As RadioButton = sender
            If Not rb.Checked Then Exit Sub
            Dim o() As Object = rb.Tag
            Dim iAnswers() As Integer = o(0)
            iAnswers(o(1)) = o(2)
            ShowScores()
        End Sub

        Private Sub ShowScores()
            labSAS.Text = ScoreText("SAS", iSAS)
            labSDS.Text = ScoreText("SDS", iSDS)
        End Sub

        Private Shared Function ScoreText(ByVal strScale As String, ByVal iAnswers() As Integer) As String
            Dim iDone As Integer = iAnswers.Count(Function(a) a > 0)
            If iDone < iAnswers.Length Then Return strScale & "：已答 " & iDone & "/20 题，答完后计分"
            Return strScale & "：粗分 " & AngstDumpsGrade.RawScore(iAnswers, strScale) & "，标准分 " & AngstDumpsGrade.StandardScore(iAnswers, strScale)
        End Function

    End Class

End Namespace
