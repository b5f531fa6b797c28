Imports RP

' RP's report of one study, opened as the program opens it: iniVariable, iniSetReportTitle, then
' frmMedReport, whose preview is read back.
Public Class ReportTests

    ''' <summary>
    ''' Titles handed to iniSetReportTitle in this order; for a study of type "bio" the preview's
    ''' 副标题 is expected to be the fourth of them.
    ''' </summary>
    Private ReadOnly strTitles() As String = {"胃肠动力中心", "食管测压报告", "肛直肠测压报告", "生物反馈报告"}

    ''' <summary>
    ''' Builds the report inside WhileDialogs, so any dialog that appears while frmMedReport is
    ''' shown goes to answer. The tests read preview parameters such as 副标题 and PictureBox1 by name
    ''' from the dictionary it returns.
    ''' </summary>
    Private Function Preview(ByVal strStudy As String, ByVal strType As String, Optional ByVal answer As Func(Of Form, Boolean) = Nothing) As Dictionary(Of String, String)
        Return WhileDialogs(Sub()
                                Dim rpt As New ReportDatabase
                                ' "P001" must match the patient that NewStudy inserts, or the
                                ' report finds no patient row.
                                rpt.iniVariable(strStudy, strType, "P001", True, True, False)
                                rpt.iniSetReportTitle(strTitles)
                                Using frm As New frmMedReport
                                    frm.Show()
                                End Using
                            End Sub, answer)
    End Function

    ''' <summary>
    ''' Creates a fresh database holding one patient and one study under the given number. It
    ''' returns the open connection so the test can add its result row, and the caller disposes it.
    ''' </summary>
    Private Function NewStudy(ByVal strStudy As String) As System.Data.OleDb.OleDbConnection
        Dim cnn = NewDatabase()
        Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别, 出生年月, 住院号, 联系方式, 科室名称, 备注) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                "P001", "张三", "男", "19600102", "Z88", "13800000000", "消化科", "")
        ' These start and end times come back, cut to minutes, as the bio preview's 治疗时间.
        Execute(cnn, "INSERT INTO Study (病人编号, 操作编号, 操作名称, 日期, 开始时间, 结束时间) VALUES (?, ?, ?, ?, ?, ?)",
                "P001", strStudy, "测压", "2026/12/15", "2026-12-15 09:00:00", "2026-12-15 09:30:00")
        Return cnn
    End Function

    <Fact>
    Public Sub BioReportTicksTrainingAndHidesTreatTime()
        Using cnn = NewStudy("10003")
            ' A five-item 检查特性 and a three-flag 训练特性; the preview values asserted below are worked
            ' out from them by the report form.
            Execute(cnn, "INSERT INTO BIOMResult (StudyID, 病人ID, 序列, 检查特性, 训练特性, 特征图, 诊断结果, 建议) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                    "10003", "P001", 1, "50,70,40,30,50", "1,0,1", "\biofiles\p.bmp", "便秘", "继续训练")
        End Using
        Dim p = Preview("10003", "bio")
        Assert.Equal("生物反馈报告", p("副标题"))
        Assert.Equal("(√)", p("腹部无力"))
        Assert.Equal("(х)", p("括约肌高压"))
        Assert.Equal("120", p("肛管收缩Max"))
        Assert.Equal("20", p("AS不变"))
        Assert.Equal("治疗时间：2026-12-15 09:00 ~ 2026-12-15 09:30", p("治疗时间"))
        ' Only the hidden state of StaticTimes is checked here, not its text.
        Assert.Equal("(隐藏)", p("StaticTimes"))
        Assert.EndsWith("p.bmp", p("PictureBox1"))
    End Sub

    ' A result of fewer than five items is reported in a box, and the report is still shown.
    <Fact>
    Public Sub BioReportWithAShortResultShowsTheErrorAndThePreview()
        Using cnn = NewStudy("10004")
            ' 检查特性 has only two items here, fewer than the five used in the test above.
            Execute(cnn, "INSERT INTO BIOMResult (StudyID, 病人ID, 序列, 检查特性, 训练特性, 特征图, 诊断结果, 建议) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                    "10004", "P001", 1, "50,70", "1,0,1", "", "便秘", "继续训练")
        End Using
        Dim strError As String = Nothing
        ' Answers only forms titled "error". The first time, it records the box's text and queues
        ' a click on its first button, so the click runs once the box's own message loop is
        ' running. Returning False for other forms leaves them to WhileDialogs.
        Dim p = Preview("10004", "bio", Function(f)
                                            If f.Text <> "error" Then Return False
                                            If strError Is Nothing Then
                                                strError = TextOf(f)
                                                f.BeginInvoke(New Action(AddressOf AllControls(f).OfType(Of Button)().First().PerformClick))
                                            End If
                                            Return True
                                        End Function)
        Assert.NotNull(strError)
        ' The same 120 as with five items, since both results begin with 50,70.
        Assert.Equal("120", p("肛管收缩Max"))
    End Sub

End Class
