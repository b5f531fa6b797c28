' Builds a patient report with the grproLib report library when the form loads, then opens a print
' preview of it. The load handler connects through ReportDatabase and creates one GridppReport in
' the Report field. It fills the patient header from the Patient table, then fills the result
' section. Both fill methods write into that same Report object, so it must exist before either
' runs. The result section depends on the text in Module1.rptFilename1: eso_ues and eso read
' ESOMResult, ano reads ANOMResult, bio joins BIOMResult with Study, and con passes every
' BIOMResult row. Exceptions inside each branch are caught and shown in a message box, so the
' preview still opens with whatever was set before the failure.
Imports grproLib
Imports System.Data.SqlClient
Imports System.IO

Public Class frmMedReport

#Region "  Windows 窗体设计器生成的代码  "

    ''' <summary>
    ''' Database helper; the load handler and each fill method replace it with a new instance, and
    ''' every DataReader call below is given oleDbConnection1.
    ''' </summary>
    Private clsClass As ReportDatabase

    Private MasterGridReport As grproLib.GridppReport
    ''' <summary>
    ''' The report being built; created in the load handler before either fill method runs, and
    ''' every parameter and control lookup below goes through it.
    ''' </summary>
    Private Report As grproLib.GridppReport

#End Region

    ''' <summary>
    ''' Fills the result half of the report. Each branch sets titles, runs a query keyed by
    ''' PanStudyID and PatientID, and maps comma-separated items to named parameters by their
    ''' position.
    ''' </summary>
    Private Sub ReportFetchRecordDiagnosis()
        Dim strSQL, strTitle As String
        Dim iCount As Integer = 0
        Dim strSex() As String = New String(63) {}
        '打印报告标题
        clsClass = New ReportDatabase()
        ' The branch is chosen by exact match on this text; a value other than eso_ues, eso, ano,
        ' bio or con leaves the result section unfilled.
        strTitle = Module1.rptFilename1
        '诊断报告
        If strTitle = "eso_ues" Then
            Try
                ' Title index 0 is shared by every kind, while the subtitle index differs: 1 for
                ' eso_ues and eso, 2 for ano, 3 for bio, so str_ReportTitle needs at least four
                ' entries for bio.
                Report.Parameters("主标题").AsString = str_ReportTitle(0)
                Report.Parameters("副标题").AsString = str_ReportTitle(1)
                ' Single quotes in both IDs are doubled so each value stays inside its quoted SQL
                ' literal; the GetValue positions below follow this column order.
                strSQL = "select LES特性,食管收缩,食管传导,UES特性,诊断结果,特征波1,特征波2,特征波3,建议,日期 from ESOMResult where StudyID='" + PanStudyID.ToString.Replace("'", "''") + "' and 病人ID='" + PatientID.ToString.Replace("'", "''") + "'"

                oleDbReader = clsClass.DataReader(oleDbConnection1, strSQL)

                Dim sLesAttr, iPressAttr, sLCEM, iUESAttr, iStudyAttr, sWave1, sWave2, sYuzhi, sSuggest, iYZTime As String

                If oleDbReader.HasRows Then

                    ' Because of Exit Do the body runs at most once, so only the first matching
                    ' row is read, and the reader then goes to FillRecordToReport with that row
                    ' already consumed.
                    Do While (oleDbReader.Read())
                        sLesAttr = oleDbReader.GetValue(0).ToString 'LES特性
                        iPressAttr = oleDbReader.GetValue(1).ToString
                        sLCEM = oleDbReader.GetValue(2).ToString 'LCEM表格
                        iUESAttr = oleDbReader.GetValue(3).ToString
                        iStudyAttr = oleDbReader.GetValue(4).ToString '结论
                        sWave1 = oleDbReader.GetValue(5).ToString '吞咽图
                        sWave2 = oleDbReader.GetValue(6).ToString '吞咽图
                        sYuzhi = oleDbReader.GetValue(7).ToString '注射图
                        sSuggest = oleDbReader.GetValue(8).ToString '建议
                        iYZTime = oleDbReader.GetValue(9).ToString
                        Exit Do
                    Loop

                    GridReport.FillRecordToReport(Report, oleDbReader)
                    oleDbReader.Close()
                Else
                    oleDbReader.Close()
                    ' Execution continues after this message: the fields stay Nothing, VB's Split
                    ' turns Nothing into a one-item array holding an empty string, and the first
                    ' lookup past item 0 below throws into the Catch.
                    MessageBox.Show("该病人报告记录不存在，请分析后再打印！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Dim asPressAttr() As String
                Dim asLCEM() As String
                Dim asUESAttr() As String
                ' Item counts follow from the highest index read: the LES field needs 12 items,
                ' the pressure field 17, the LCEM field 9 and the UES field 6; a shorter field
                ' throws IndexOutOfRange, and every parameter after that point stays unset.
                Dim asLEM() As String = Split(sLesAttr, ",")
                asPressAttr = Split(iPressAttr, ",") '循环压力数据
                asLCEM = Split(sLCEM, ",")
                asUESAttr = Split(iUESAttr, ",") '循环ues数据
                '参数填充
                If Not asUESAttr(4) = Nothing And Not asUESAttr(4) = "" Then Report.Parameters("UESRestPressure").AsString = asUESAttr(4)
                If Not asUESAttr(5) = Nothing And Not asUESAttr(5) = "" Then Report.Parameters("UESRelax").AsString = asUESAttr(5)

                If Not asLEM(0) = Nothing And Not asLEM(0) = "" Then Report.Parameters("上端位置").AsString = asLEM(0)
                If Not asLEM(1) = Nothing And Not asLEM(1) = "" Then Report.Parameters("LES长度").AsString = asLEM(1)
                If Not asLEM(4) = Nothing And Not asLEM(4) = "" Then Report.Parameters("LES压力").AsString = asLEM(4)

                If Not asPressAttr(0) = Nothing And Not asPressAttr(0) = "" Then Report.Parameters("远段压力").AsString = asPressAttr(0)
                If Not asPressAttr(8) = Nothing And Not asPressAttr(8) = "" Then Report.Parameters("近段压力").AsString = asPressAttr(8)
                If Not asPressAttr(16) = Nothing And Not asPressAttr(16) = "" Then Report.Parameters("推进速度").AsString = asPressAttr(16)

                ' An item of 85 is printed as 85%.
                If Not asLCEM(8) = Nothing And Not asLCEM(8) = "" Then Report.Parameters("成功率").AsString = asLCEM(8) + "%"

                ' Item 11 is converted with CInt: 120 gives A.完全, 0 or a negative value gives C.无,
                ' 45 gives B.部分; text that is not numeric throws into the Catch.
                If Not asLEM(11) = Nothing And Not asLEM(11) = "" Then ' 松驰率
                    If CInt(asLEM(11)) >= 100 Then
                        Report.Parameters("松驰状况").AsString = "A.完全"
                    ElseIf CInt(asLEM(11)) <= 0 Then
                        Report.Parameters("松驰状况").AsString = "C.无"
                    Else
                        Report.Parameters("松驰状况").AsString = "B.部分"
                    End If

                End If

                ' Set without an emptiness test, so an empty 日期 column prints as empty.
                Report.Parameters("日期").AsString = iYZTime

                Dim asWave() As String
                Dim sWavePath(2) As String

                ' Wave fields are stored as path|description: item 1, when present, becomes the
                ' caption, and item 0 is appended straight onto the startup folder with no
                ' separator added, so it must begin with its own separator.
                If sWave1 <> "" And sWave1 <> Nothing Then
                    asWave = sWave1.Split("|")
                    If asWave.Length > 1 Then Report.Parameters("描述1").AsString = asWave(1)
                    If Not asWave(0) = "" Then sWavePath(0) = asWave(0)
                    ' The picture control is loaded from a copy whose name is the path plus bak,
                    ' e.g. a stored \x\w1.bmp gives StartupPath\x\w1.bmpbak; any older copy is
                    ' deleted first because File.Copy without the overwrite flag throws when the
                    ' target exists.
                    sWavePath(0) = System.Windows.Forms.Application.StartupPath & asWave(0) + "bak"
                    If System.IO.File.Exists(sWavePath(0)) Then
                        System.IO.File.Delete(sWavePath(0))
                    End If
                    ' If the source image is missing, nothing is copied and PicWave1 is not
                    ' touched, though the caption set above still applies.
                    If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & asWave(0)) Then
                        System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & asWave(0), sWavePath(0))
                        Report.ControlByName("PicWave1").AsPictureBox.LoadFromFile(sWavePath(0))
                    End If

                End If
                If sWave2 <> "" And sWave2 <> Nothing Then
                    asWave = sWave2.Split("|")
                    If asWave.Length > 1 Then Report.Parameters("描述2").AsString = asWave(1)
                    If Not asWave(0) = "" Then sWavePath(1) = asWave(0)
                    sWavePath(1) = System.Windows.Forms.Application.StartupPath & asWave(0) + "bak"
                    If System.IO.File.Exists(sWavePath(1)) Then
                        System.IO.File.Delete(sWavePath(1))
                    End If
                    If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & asWave(0)) Then
                        System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & asWave(0), sWavePath(1))
                        Report.ControlByName("PicWave2").AsPictureBox.LoadFromFile(sWavePath(1))
                    End If
                End If
                ' The third picture field has no caption part; the whole text is the relative
                ' path, copied and loaded into PicWave3 the same way.
                If sYuzhi <> "" And sYuzhi <> Nothing Then
                    sWavePath(2) = System.Windows.Forms.Application.StartupPath & sYuzhi + "bak"
                    If System.IO.File.Exists(sWavePath(2)) Then
                        System.IO.File.Delete(sWavePath(2))
                    End If
                    If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & sYuzhi) Then
                        System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & sYuzhi, sWavePath(2))
                        Report.ControlByName("PicWave3").AsPictureBox.LoadFromFile(sWavePath(2))
                    End If
                End If
                ' An empty 建议 or 诊断结果 leaves 其它 or 结论 unassigned.
                If Not sSuggest = Nothing Then Report.Parameters("其它").AsString = sSuggest
                If Not iStudyAttr = Nothing Then Report.Parameters("结论").AsString = iStudyAttr


            Catch ex As Exception
                MessageBox.Show(ex.Message, "error3", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try
            '肌电报告
        ElseIf strTitle = "eso" Then
            Dim sLesstudy As String
            Try

                Report.Parameters("主标题").AsString = str_ReportTitle(0)
                Report.Parameters("副标题").AsString = str_ReportTitle(1)
                ' Same query and column order as eso_ues; this branch fills no UES parameters and
                ' takes 成功率 from column 2 at the same item index.
                strSQL = "select LES特性,食管收缩,食管传导,UES特性,诊断结果,特征波1,特征波2,特征波3,建议,日期 from ESOMResult where StudyID='" + PanStudyID.ToString.Replace("'", "''") + "'  and 病人ID='" + PatientID.ToString.Replace("'", "''") + "'"

                oleDbReader = clsClass.DataReader(oleDbConnection1, strSQL)

                Dim iPressAttr, iDeliverAttr, iSQAttr, iSuggest, iStudyAttr, sYuzhi, sDelivertu, sequepicture, iStudyTime As String

                If oleDbReader.HasRows Then

                    Do While (oleDbReader.Read())
                        sLesstudy = oleDbReader.GetValue(0).ToString
                        iPressAttr = oleDbReader.GetValue(1).ToString
                        iDeliverAttr = oleDbReader.GetValue(2).ToString
                        iSQAttr = oleDbReader.GetValue(3).ToString
                        iStudyAttr = oleDbReader.GetValue(4).ToString

                        sDelivertu = oleDbReader.GetValue(5).ToString
                        sequepicture = oleDbReader.GetValue(6).ToString
                        sYuzhi = oleDbReader.GetValue(7).ToString '阈值图
                        iSuggest = oleDbReader.GetValue(8).ToString '2014/07/08修改
                        iStudyTime = oleDbReader.GetValue(9).ToString

                        Exit Do
                    Loop

                    GridReport.FillRecordToReport(Report, oleDbReader)
                    oleDbReader.Close()
                Else
                    oleDbReader.Close()
                    MessageBox.Show("该病人报告记录不存在，请分析后再打印！", "信息提示", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

                End If

                Dim asPressAttr() As String
                Dim asDeliverAttr() As String
                Dim asSQAttr() As String
                ' The same item-count rules as in eso_ues hold here: 12 items for the LES field,
                ' 17 for the pressure field and 9 for column 2.
                Dim asLEM() As String = Split(sLesstudy, ",")
                asPressAttr = Split(iPressAttr, ",")
                asDeliverAttr = Split(iDeliverAttr, ",")
                asSQAttr = Split(iSQAttr, ",")

                If Not asLEM(0) = Nothing And Not asLEM(0) = "" Then Report.Parameters("上端位置").AsString = asLEM(0)
                If Not asLEM(1) = Nothing And Not asLEM(1) = "" Then Report.Parameters("LES长度").AsString = asLEM(1)
                If Not asLEM(4) = Nothing And Not asLEM(4) = "" Then Report.Parameters("LES压力").AsString = asLEM(4)

                If Not asPressAttr(0) = Nothing And Not asPressAttr(0) = "" Then Report.Parameters("远段压力").AsString = asPressAttr(0)
                If Not asPressAttr(8) = Nothing And Not asPressAttr(8) = "" Then Report.Parameters("近段压力").AsString = asPressAttr(8)
                If Not asPressAttr(16) = Nothing And Not asPressAttr(16) = "" Then Report.Parameters("推进速度").AsString = asPressAttr(16)

                If Not asDeliverAttr(8) = Nothing And Not asDeliverAttr(8) = "" Then Report.Parameters("成功率").AsString = asDeliverAttr(8) + "%"

                ' Same CInt banding as above: 100 or more is full, 0 or less is none, anything in
                ' between is partial.
                If Not asLEM(11) = Nothing And Not asLEM(11) = "" Then ' 松驰率
                    If CInt(asLEM(11)) >= 100 Then
                        Report.Parameters("松驰状况").AsString = "A.完全"
                    ElseIf CInt(asLEM(11)) <= 0 Then
                        Report.Parameters("松驰状况").AsString = "C.无"
                    Else
                        Report.Parameters("松驰状况").AsString = "B.部分"
                    End If

                End If

                Report.Parameters("日期").AsString = iStudyTime

                Dim asWave() As String
                Dim sWavePath(2) As String

                ' Picture handling matches eso_ues: the path|description field is copied to a bak
                ' file that PicWave1 then loads.
                If sDelivertu <> "" And sDelivertu <> Nothing Then

                    asWave = sDelivertu.Split("|")
                    If asWave.Length > 1 Then Report.Parameters("描述1").AsString = asWave(1)

                    If Not asWave(0) = "" Then sWavePath(0) = asWave(0)
                    sWavePath(0) = System.Windows.Forms.Application.StartupPath & asWave(0) + "bak"
                    If System.IO.File.Exists(sWavePath(0)) Then
                        System.IO.File.Delete(sWavePath(0))
                    End If
                    If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & asWave(0)) Then
                        System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & asWave(0), sWavePath(0))
                        Report.ControlByName("PicWave1").AsPictureBox.LoadFromFile(sWavePath(0))
                    End If
                End If
                If sequepicture <> "" And sequepicture <> Nothing Then

                    asWave = sequepicture.Split("|")
                    If asWave.Length > 1 Then Report.Parameters("描述2").AsString = asWave(1)

                    If Not asWave(0) = "" Then sWavePath(1) = asWave(0)
                    sWavePath(1) = System.Windows.Forms.Application.StartupPath & asWave(0) + "bak"
                    If System.IO.File.Exists(sWavePath(1)) Then
                        System.IO.File.Delete(sWavePath(1))
                    End If
                    If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & asWave(0)) Then
                        System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & asWave(0), sWavePath(1))
                        Report.ControlByName("PicWave2").AsPictureBox.LoadFromFile(sWavePath(1))
                    End If
                End If
                If sYuzhi <> "" And sYuzhi <> Nothing Then
                    sWavePath(2) = System.Windows.Forms.Application.StartupPath & sYuzhi + "bak"
                    If System.IO.File.Exists(sWavePath(2)) Then
                        System.IO.File.Delete(sWavePath(2))
                    End If
                    If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & sYuzhi) Then
                        System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & sYuzhi, sWavePath(2))
                        Report.ControlByName("PicWave3").AsPictureBox.LoadFromFile(sWavePath(2))
                    End If
                End If
                If Not iSuggest = Nothing Then Report.Parameters("其它").AsString = iSuggest
                If Not iStudyAttr = Nothing Then Report.Parameters("结论").AsString = iStudyAttr

            Catch ex As Exception
                MessageBox.Show(ex.Message, "error3", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try

            '肛肠运动报告
        ElseIf strTitle = "ano" Then
            Try
                Report.Parameters("主标题").AsString = str_ReportTitle(0)
                Report.Parameters("副标题").AsString = str_ReportTitle(2)
                strSQL = "select 括约肌特性,肛直肠特性,直肠特性,诊断结果,特征波1,特征波2,建议,日期 from ANOMResult where StudyID='" + PanStudyID.ToString.Replace("'", "''") + "'  and 病人ID='" + PatientID.ToString.Replace("'", "''") + "'"

                oleDbReader = clsClass.DataReader(oleDbConnection1, strSQL)

                Dim sHighattr, sanattr, sRecattr As String
                Dim sStudyResult, sSuggest, sDeliverPicture, sEqualSecondPicture, iStudyTime As String

                ' No message is shown when no row matches; the fields stay Nothing, and the first
                ' lookup past item 0 below throws into the Catch.
                If oleDbReader.HasRows Then

                    Do While (oleDbReader.Read())

                        sHighattr = oleDbReader.GetValue(0).ToString
                        sanattr = oleDbReader.GetValue(1).ToString
                        sRecattr = oleDbReader.GetValue(2).ToString
                        sStudyResult = oleDbReader.GetValue(3).ToString

                        sDeliverPicture = oleDbReader.GetValue(4).ToString
                        sEqualSecondPicture = oleDbReader.GetValue(5).ToString
                        sSuggest = oleDbReader.GetValue(6).ToString
                        iStudyTime = oleDbReader.GetValue(7).ToString

                        Exit Do
                    Loop

                End If

                ' Items needed: the 括约肌 field at least 5 (index 4), the 肛直肠 field at least 5, the
                ' 直肠 field at least 4.
                Dim asHigh() As String = Split(sHighattr, ",")
                Dim asAnattr() As String = Split(sanattr, ",")
                Dim asRecattr() As String = Split(sRecattr, ",")

                ' 报告名、专科
                GridReport.FillRecordToReport(Report, oleDbReader)

                ' Here the reader is passed to FillRecordToReport and closed whether or not a row
                ' was found.
                oleDbReader.Close()

                Report.Parameters("日期").AsString = iStudyTime
                Report.Parameters("抑制反射").AsString = asAnattr(0) '抑制反射
                Report.Parameters("括约肌长度").AsString = asHigh(1) '括约肌长度
                Report.Parameters("肛管静息压").AsString = asHigh(2) '肛管静息压
                ' 肛管收缩Max is the sum of items 2 and 3 of the 括约肌 field read as Single, e.g. 40 and
                ' 85 give 125; non-numeric items throw into the Catch.
                Report.Parameters("肛管收缩Max").AsString = CStr(CSng(asHigh(2)) + CSng(asHigh(3)))
                Report.Parameters("肛管收缩Time").AsString = asHigh(4)

                ' Items 0 to 3 of the 直肠 field fill the four sensation parameters in order.
                Report.Parameters("初始感觉").AsString = asRecattr(0)
                Report.Parameters("排便感觉").AsString = asRecattr(1)
                Report.Parameters("窘迫感觉").AsString = asRecattr(2)
                Report.Parameters("忍耐感觉").AsString = asRecattr(3)

                Report.Parameters("模拟排便直肠压").AsString = asAnattr(1)
                ' Items 4 and 2 of the 肛直肠 field are printed with a percent sign, while item 1 is
                ' printed as it stands.
                Report.Parameters("模拟松驰").AsString = asAnattr(4) + "%"
                Report.Parameters("模拟增加").AsString = asAnattr(2) + "%"

                Dim sWavePath(2) As String
                ' Here an empty picture field shows a prompt to recapture the image, and the
                ' report continues without it.
                If sDeliverPicture <> "" Then


                    Dim asWave() As String = sDeliverPicture.Split("|")
                    If asWave.Length > 1 Then Report.Parameters("描述1").AsString = asWave(1)

                    If Not asWave(0) = "" Then sWavePath(0) = asWave(0)
                    sWavePath(0) = System.Windows.Forms.Application.StartupPath & asWave(0) + "bak"
                    If System.IO.File.Exists(sWavePath(0)) Then
                        System.IO.File.Delete(sWavePath(0))
                    End If

                    If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & asWave(0)) Then
                        System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & asWave(0), sWavePath(0))
                        Report.ControlByName("PicWave1").AsPictureBox.LoadFromFile(sWavePath(0))
                    End If
                Else
                    MessageBox.Show("特征波不存在，请重新截取并保存图片")
                End If

                If sEqualSecondPicture <> "" Then

                    Dim asWave() As String = sEqualSecondPicture.Split("|")
                    If asWave.Length > 1 Then Report.Parameters("描述2").AsString = asWave(1)

                    If Not asWave(0) = "" Then sWavePath(1) = asWave(0)
                    sWavePath(1) = System.Windows.Forms.Application.StartupPath & asWave(0) + "bak"
                    If System.IO.File.Exists(sWavePath(1)) Then
                        System.IO.File.Delete(sWavePath(1))
                    End If

                    If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & asWave(0)) Then
                        System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & asWave(0), sWavePath(1))
                        Report.ControlByName("PicWave2").AsPictureBox.LoadFromFile(sWavePath(1))
                    End If
                Else
                    MessageBox.Show("特征波不存在，请重新截取并保存图片")
                End If

                ' The diagnosis text is cut at the marker 结论：, e.g. 正常 结论：无异常 gives 主要结果 正常 and 结论
                ' 无异常; the first part is trimmed of spaces, the second has line feeds removed,
                ' text after a second marker is dropped, and without the marker the whole text
                ' becomes 主要结果 and 结论 is blanked.
                Dim asStudy() As String = Split(sStudyResult, "结论：")
                If asStudy.Length > 1 Then
                    Report.Parameters("主要结果").AsString = Trim(asStudy(0))
                    Report.Parameters("结论").AsString = Replace(asStudy(1), vbLf, "")

                Else
                    Report.Parameters("主要结果").AsString = Trim(sStudyResult)
                    Report.Parameters("结论").AsString = ""
                End If
                Report.Parameters("建议").AsString = sSuggest

            Catch ex As Exception
                MessageBox.Show(ex.Message, "error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try
            '生物反馈报告
        ElseIf strTitle = "bio" Then
            Try
                Report.Parameters("主标题").AsString = str_ReportTitle(0)
                Report.Parameters("副标题").AsString = str_ReportTitle(3)
                Dim strTrainAttr, strSuggest, strPicture, strExamAttr, strConclusion, strStudyTime, strEndTime, strGougang, strWuli, strBuxiexuan As String
                Dim strSQL2 As String = ""
                ' The join on 操作编号 and 病人编号 supplies 日期, 开始时间 and 结束时间 from Study; GetValue 0 to 7
                ' follow the select order.
                strSQL2 = "select 检查特性,训练特性,特征图,诊断结果,建议,Study.日期,开始时间,结束时间 from BIOMResult INNER JOIN Study ON Study.操作编号=BIOMResult.StudyID and Study.病人编号=BIOMResult.病人ID where StudyID='" + PanStudyID.ToString.Replace("'", "''") + "'  and 病人ID='" + PatientID.ToString.Replace("'", "''") + "'"

                oleDbReader = clsClass.DataReader(oleDbConnection1, strSQL2)
                If oleDbReader.HasRows Then

                    Do While (oleDbReader.Read())
                        strExamAttr = oleDbReader.GetValue(0).ToString '检查结果
                        strTrainAttr = oleDbReader.GetValue(1).ToString '检查时间 检查结果

                        strPicture = oleDbReader.GetValue(2).ToString '图形
                        strConclusion = oleDbReader.GetValue(3).ToString '诊断结果
                        strSuggest = oleDbReader.GetValue(4).ToString '诊断建议
                        strStudyTime = oleDbReader.GetValue(5).ToString '日期
                        ' 治疗时间 is set only when both times are present, each formatted as
                        ' year-month-day hours:minutes and joined with a tilde after the 治疗时间：
                        ' label.
                        If Not IsDBNull(oleDbReader.GetValue(6)) And Not IsDBNull(oleDbReader.GetValue(7)) Then
                            Dim Ztime As String = "治疗时间："
                            Dim Ktime As String = Convert.ToDateTime(oleDbReader.GetValue(6)).ToString("yyyy-MM-dd HH:mm")
                            Dim Guaji As String = " ~ "
                            Dim Jtime As String = Convert.ToDateTime(oleDbReader.GetValue(7)).ToString("yyyy-MM-dd HH:mm")
                            strEndTime = Ztime + Ktime + Guaji + Jtime
                            Report.Parameters("治疗时间").AsString = strEndTime
                        End If

                        Exit Do
                    Loop

                    GridReport.FillRecordToReport(Report, oleDbReader)

                    oleDbReader.Close()
                Else
                    ' No message here when no row matches; the training check below then shows its
                    ' failure message, and the numeric conversions throw into the Catch.
                    oleDbReader.Close()
                End If

                Dim asExamAttr() As String = Split(strExamAttr, ",") '结果 
                Dim asTrainAttr() As String = Split(strTrainAttr, ",") '训练项目 

                ' Each of the three flags starts as (х) and becomes (√) only when its item is
                ' exactly 1; with fewer than three items all three stay (х) and a message is
                ' shown.
                strGougang = "(х)"
                strWuli = "(х)"
                strBuxiexuan = "(х)"
                If asTrainAttr.Length >= 3 Then
                    If asTrainAttr(0) = "1" Then
                        strGougang = "(√)"
                    End If
                    If asTrainAttr(1) = "1" Then
                        strWuli = "(√)"
                    End If
                    If asTrainAttr(2) = "1" Then
                        strBuxiexuan = "(√)"
                    End If
                Else
                    MessageBox.Show("获取便秘类型失败", "生物反馈创建报告")
                End If

                ' A False value in bResultShow, bSuggestShow or bTreatTimeShow hides the matching
                ' static boxes, while the parameters below are still filled.
                If Not bResultShow Then
                    Report.ControlByName("StaticResult").AsStaticBox.Visible = False
                    Report.ControlByName("StaticBoxResult").AsStaticBox.Visible = False
                End If
                If Not bSuggestShow Then
                    Report.ControlByName("StaticSuggest").AsStaticBox.Visible = False
                    Report.ControlByName("StaticBoxSuggest").AsStaticBox.Visible = False
                End If
                If Not bTreatTimeShow Then
                    Report.ControlByName("StaticTimes").AsStaticBox.Visible = False
                End If

                Report.Parameters("腹部无力").AsString = strGougang
                Report.Parameters("括约肌高压").AsString = strWuli
                Report.Parameters("运动不协调").AsString = strBuxiexuan
                Report.Parameters("日期").AsString = strStudyTime

                ' The result field needs at least five comma items, or the lookups below throw
                ' into the Catch. Items 0 and 1 must parse as numbers.
                Report.Parameters("肛管静息压").AsString = asExamAttr(0)
                Report.Parameters("肛管收缩Max").AsString = CStr(CSng(asExamAttr(0)) + CSng(asExamAttr(1)))
                Report.Parameters("模拟排便直肠压").AsString = asExamAttr(2)
                Report.Parameters("AS减少").AsString = asExamAttr(3)
                Report.Parameters("AS增加").AsString = asExamAttr(4)
                ' AS不变 is what remains of 100 after items 3 and 4, e.g. 30 and 20 give 50.
                Report.Parameters("AS不变").AsString = CStr(100 - CSng(asExamAttr(3)) - CSng(asExamAttr(4)))
                Report.Parameters("结论").AsString = strConclusion
                Report.Parameters("建议").AsString = strSuggest


                ' This picture is loaded straight from the stored path under the startup folder,
                ' without the bak copy used by the other kinds, and only when the field is longer
                ' than one character.
                If strPicture.Length > 1 Then
                    Report.ControlByName("PictureBox1").AsPictureBox.LoadFromFile(System.Windows.Forms.Application.StartupPath & strPicture)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try
        ElseIf strTitle = "con" Then
            '*******************2010.11.29修改 处理复合报告***********************************
            Try
                ' Unlike the other kinds, no titles or individual parameters are set here; the
                ' report receives the reader positioned before its first row.
                Dim strSQL2 As String
                ' All rows for the study and patient are passed in ascending 序列 order. No single row is picked
                ' out here.
                strSQL2 = "select 检查特性,训练特性,特征图,诊断结果,建议 from BIOMResult where StudyID='" + PanStudyID.ToString.Replace("'", "''") + "' and 病人ID='" + PatientID.ToString.Replace("'", "''") + "' order by 序列 asc"
                oleDbReader = clsClass.DataReader(oleDbConnection1, strSQL2)

                GridReport.FillRecordToReport(Report, oleDbReader)
                oleDbReader.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Con_Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try ' strTitle=con
        End If ' strTitle


    End Sub

    ''' <summary>
    ''' Fills the patient header: all nine columns are copied as text into strPatient by position,
    ''' and if several rows match, the last one read wins, while no match leaves every slot Nothing.
    ''' </summary>
    Private Sub ReportFetchRecordPatient()

        clsClass = New ReportDatabase
        Dim iCount As Integer = 0
        Dim strPatient(8) As String

        Try
            Dim strSqlPatient As String = "select 病人名称,出生年月,性别,床号,住院号,联系方式,科室名称,年龄,备注 from Patient where 病人编号='" & Replace(PatientID, "'", "''") & "'"
            oleDbReader = clsClass.DataReader(oleDbConnection1, strSqlPatient)
            While oleDbReader.Read()
                For iCount = 0 To 8
                    strPatient(iCount) = oleDbReader.GetValue(iCount).ToString
                Next
            End While
            Report.Parameters("txtName").AsString = strPatient(0)
            Report.Parameters("txtGender").AsString = strPatient(2)
            ' The 备注 column is compared with the label 婴幼儿 using culture-sensitive String.Compare;
            ' a result below zero, which includes an empty or Nothing note, prints the birth date,
            ' otherwise the 年龄 column is shown under the months label.
            If (String.Compare(strPatient(8), "婴幼儿")) < 0 Then  '大于18岁
                Report.Parameters("txtBirthday").AsString = "出生日期："
                Report.Parameters("txtG").AsString = strPatient(1)
            Else
                Report.Parameters("txtBirthday").AsString = "月    龄："
                Report.Parameters("txtG").AsString = strPatient(7)
            End If

            Report.Parameters("txtBed").AsString = strPatient(3)
            ' txtPatient shows the ID used for the query, not a column value.
            Report.Parameters("txtPatient").AsString = PatientID.ToString
            Report.Parameters("HospitalID").AsString = strPatient(4)
            Report.Parameters("电话").AsString = strPatient(5)
            Report.Parameters("txtKeShi").AsString = strPatient(6)
            ' By now the While loop has read past the last row, so FillRecordToReport receives a
            ' reader with no rows left.
            GridReport.FillRecordToReport(Report, oleDbReader)

            oleDbReader.Close()

        Catch oe As Exception

            MessageBox.Show(oe.Message)
        End Try

    End Sub


    ''' <summary>
    ''' A failed connection only shows a message; the fill methods still run, and their failures
    ''' surface through their own message boxes.
    ''' </summary>
    Private Sub frmMedReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        clsClass = New ReportDatabase()
        '加载数据库
        If clsClass.LinkAccess() Then

        Else
            MessageBox.Show("连接失败", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' Report must exist before the two fill calls, which both write parameters into it; the
        ' patient header is filled first, then the result section, then the preview opens.
        Report = New grproLib.GridppReport
        ReportFetchRecordPatient()
        ReportFetchRecordDiagnosis()
        Report.PrintPreview(True)
        ' When blBtType is False the form is closed once the preview call returns.
        If Not blBtType Then
            Me.Close()
            Me.Hide()
        End If

    End Sub
End Class
