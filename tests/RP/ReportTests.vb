Imports RP

' RP's report of one study, opened as the program opens it: iniVariable, iniSetReportTitle, then
' frmMedReport, whose preview is read back.
Public Class ReportTests

    Private ReadOnly strTitles() As String = {"胃肠动力中心", "食管测压报告", "肛直肠测压报告", "生物反馈报告"}

    Private Function Preview(ByVal strStudy As String, ByVal strType As String) As Dictionary(Of String, String)
        Return WhileDialogs(Sub()
                                Dim rpt As New ReportDatabase
                                rpt.iniVariable(strStudy, strType, "P001", True, True, False)
                                rpt.iniSetReportTitle(strTitles)
                                Using frm As New frmMedReport
                                    frm.Show()
                                End Using
                            End Sub)
    End Function

    Private Function NewStudy(ByVal strStudy As String) As System.Data.OleDb.OleDbConnection
        Dim cnn = NewDatabase()
        Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别, 出生年月, 住院号, 联系方式, 科室名称, 备注) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                "P001", "张三", "男", "19600102", "Z88", "13800000000", "消化科", "")
        Execute(cnn, "INSERT INTO Study (病人编号, 操作编号, 操作名称, 日期, 开始时间, 结束时间) VALUES (?, ?, ?, ?, ?, ?)",
                "P001", strStudy, "测压", "2026/12/15", "2026-12-15 09:00:00", "2026-12-15 09:30:00")
        Return cnn
    End Function

    <Fact>
    Public Sub EsoReportShowsPatientAndResults()
        Using cnn = NewStudy("10001")
            Execute(cnn, "INSERT INTO ESOMResult (StudyID, 病人ID, LES特性, 食管收缩, 食管传导, UES特性, 诊断结果, 特征波1, 建议, 日期) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                    "10001", "P001", "35,3.5,0,0,25,0,0,0,0,0,0,99.6", "80,0,0,0,0,0,0,0,60,0,0,0,0,0,0,0,4.2",
                    "0,0,0,0,0,0,0,0,90", "", "食管动力正常", "\esofiles\none.bmp|湿咽", "随访", "2026-12-15")
        End Using
        Dim p = Preview("10001", "eso")
        Assert.Equal("张三", p("txtName"))
        Assert.Equal("19600102", p("txtG"))
        Assert.Equal("食管测压报告", p("副标题"))
        Assert.Equal("35", p("上端位置"))
        Assert.Equal("25", p("LES压力"))
        Assert.Equal("60", p("近段压力"))
        Assert.Equal("4.2", p("推进速度"))
        Assert.Equal("90%", p("成功率"))
        Assert.Equal("A.完全", p("松驰状况"))
        Assert.Equal("湿咽", p("描述1"))
        Assert.Equal("食管动力正常", p("结论"))
        Assert.Single(p.Keys.Where(Function(k) k.StartsWith("title:")))
    End Sub

    <Fact>
    Public Sub AnoReportSplitsDiagnosisAtConclusion()
        Using cnn = NewStudy("10002")
            Execute(cnn, "INSERT INTO ANOMResult (StudyID, 病人ID, 括约肌特性, 肛直肠特性, 直肠特性, 诊断结果, 特征波1, 特征波2, 建议, 日期) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                    "10002", "P001", "0,3.2,60,120,30", "有,45,20,0,35", "30,80,120,180",
                    "静息压正常 结论：未见异常", "\anofiles\a.bmp|排便", "\anofiles\b.bmp|RAIR", "复查", "2026-12-15")
        End Using
        Dim p = Preview("10002", "ano")
        Assert.Equal("肛直肠测压报告", p("副标题"))
        Assert.Equal("180", p("肛管收缩Max"))
        Assert.Equal("35%", p("模拟松驰"))
        Assert.Equal("80", p("排便感觉"))
        Assert.Equal("静息压正常", p("主要结果"))
        Assert.Equal("未见异常", p("结论"))
        Assert.Equal("RAIR", p("描述2"))
    End Sub

    <Fact>
    Public Sub BioReportTicksTrainingAndHidesTreatTime()
        Using cnn = NewStudy("10003")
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
        Assert.Equal("(隐藏)", p("StaticTimes"))
        Assert.EndsWith("p.bmp", p("PictureBox1"))
    End Sub

End Class
