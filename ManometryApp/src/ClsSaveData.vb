Imports System.IO

''' <summary>
''' Creates a study data file and its Study database rows through the shared BinaryWriter w.
''' SaveDataF writes the header and leaves w open, WriteDataToFile appends buffered samples, and
''' Confirmed_SaveData writes the trailer, rewrites the header prefix and closes w.
''' </summary>
Public Class ClsSaveData
    ''' <summary>
    ''' Name of the current data file, made of the study number, the patient name and an extension;
    ''' used for the path and in the result messages.
    ''' </summary>
    Private file_Name As String
    ''' <summary>
    ''' Study number used when the Study table has no rows yet.
    ''' </summary>
    Private D_studyId As Integer = 10000
    Private clsClass1 As Class1
    Private clsImageEvent As ImageEvent.ImageEvent
    ''' <summary>
    ''' Number of the study being saved: the largest existing number plus one, or D_studyId for an
    ''' empty table. It goes into the file name, the Study rows and the file header.
    ''' </summary>
    Public tmpstrStudyID As Double

    ''' <summary>
    ''' Creates the folder only when it is missing; errors are shown in a message box and not passed
    ''' to the caller.
    ''' </summary>
    Private Sub CreateFilefolder(ByVal folderName As String)
        Try
            If System.IO.Directory.Exists(folderName) = False Then
                System.IO.Directory.CreateDirectory(folderName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "CreateFilefolder", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, for example a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Opertion_Type selects the folder, extension and header tag. Types 3, 4 and 5, and type 2
    ''' without bBioMulSave, only insert a Study row and return True without creating a file. Types
    ''' 0, 1, 6, 7, 8 and multi-save type 2 create the file with FileMode.Create, replacing any file
    ''' of the same name, insert a row pointing at it, and write the header through w. Errors show a
    ''' message box and return False.
    ''' </summary>
    Public Function SaveDataF(ByVal Opertion_Type As Integer) As Boolean
        Try
            Dim Files As System.IO.Stream
            Dim boolSave As Boolean = False
            Dim noeso As String
            Dim strsql As String
            Dim typeName As String = ""
            Dim bBioMul As Boolean = False
            clsClass1 = New Class1
            strsql = "select * from Study"
            ' If the table already has rows, the next number is the maximum plus one. With a
            ' largest number of 10023 the new study gets 10024, and type 0 names its file 10024,
            ' then the patient name, then .eso.
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strsql)
            If oleDbReader.HasRows = True Then
                oleDbReader.Close()
                strsql = "select max(操作编号) from Study"
                oleDbReader = clsClass1.DataReader(oleDbConnection1, strsql)
                ' Only the single aggregate row is read, and the reader is closed inside the loop
                ' before leaving it.
                While (oleDbReader.Read())
                    tmpstrStudyID = CInt(oleDbReader.GetValue(0).ToString) + 1
                    oleDbReader.Close()
                    Exit While
                End While
            Else
                oleDbReader.Close()
                tmpstrStudyID = D_studyId
            End If
            Select Case Opertion_Type
                Case 6
                    ' Only types 6, 7 and 8 create their folder here. For the other types the
                    ' folder must already exist; otherwise opening the file stream throws, and the
                    ' Catch reports it.
                    CreateFilefolder(Application.StartupPath + "\" + "gdufiles")
                    noeso = "gdufiles"
                    file_Name = tmpstrStudyID.ToString + strPatientName + ".gdu"
                Case 7
                    CreateFilefolder(Application.StartupPath + "\" + "oddfiles")
                    noeso = "oddfiles"
                    file_Name = tmpstrStudyID.ToString + strPatientName + ".odd"
                Case 8
                    CreateFilefolder(Application.StartupPath + "\" + "colfiles")
                    noeso = "colfiles"
                    file_Name = tmpstrStudyID.ToString + strPatientName + ".col"
                Case 0                   'SPHINCTER.EsoMecToogl
                    noeso = "esofiles"
                    file_Name = tmpstrStudyID.ToString + strPatientName + ".eso"
                Case 1                   'SPHINCTER.AnoMecToogl
                    noeso = "anofiles"
                    file_Name = tmpstrStudyID.ToString + strPatientName + ".ano"
                Case 2
                    noeso = "biofiles"
                    ' Biofeedback types 2 to 5 also copy the number into the shared strStudyID.
                    strStudyID = tmpstrStudyID
                    file_Name = tmpstrStudyID.ToString + strPatientName + ".bio"
                    typeName = "生物反馈"
                    ' The shared iOperationType picks the label stored as the row's operation
                    ' type: 1, 2 and 5 each have their own label, and every other value keeps the
                    ' general one.
                    If iOperationType = 1 Then          '便秘
                        typeName = "生物反馈-便秘"
                    ElseIf iOperationType = 2 Then       '失禁
                        typeName = "生物反馈-大便失禁"
                    ElseIf iOperationType = 5 Then   '凯格尔训练
                        typeName = "凯格尔训练"
                    Else
                        typeName = "生物反馈"
                    End If
                    ' Only this insert also stores start and end times, formatted yyyy-MM-dd
                    ' HH:mm:ss. The date column uses the current culture's short date format.
                    strsql = "insert into Study (病人编号,操作编号,操作类型,操作名称,数据路径,医生,操作者,日期,开始时间,结束时间)values('" + SqlText(strPatientNumber) + "','" + tmpstrStudyID.ToString + "','" + SqlText(typeName) + "','" + SqlText(strCatheterName) + "','" + SqlText("\" + noeso + "\" + file_Name) + "','" + SqlText(strDoctorName) + "','" + SqlText(strOperateName) + "','" + Format(Date.Now(), "Short Date") + "','" + tStartTime.ToString("yyyy-MM-dd HH:mm:ss") + "','" + tEndTime.ToString("yyyy-MM-dd HH:mm:ss") + "')"
                    If clsClass1.DataExecuteNonQuery(oleDbConnection1, strsql) >= 1 Then
                    Else
                        MessageBox.Show("操作数据保存失败！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    ' For multi-save the number is computed again after the insert above, so the
                    ' file and its second row get the next number. If the insert used 10024, the
                    ' file becomes 10025 plus the patient name plus .ano in biofiles.
                    If bBioMulSave Then
                        strsql = "select * from Study"
                        oleDbReader = clsClass1.DataReader(oleDbConnection1, strsql)
                        If oleDbReader.HasRows = True Then
                            oleDbReader.Close()
                            strsql = "select max(操作编号) from Study"
                            oleDbReader = clsClass1.DataReader(oleDbConnection1, strsql)
                            While (oleDbReader.Read())
                                tmpstrStudyID = CInt(oleDbReader.GetValue(0).ToString) + 1
                                oleDbReader.Close()
                                Exit While
                            End While
                        Else
                            oleDbReader.Close()
                            tmpstrStudyID = D_studyId
                        End If

                        noeso = "biofiles"
                        bBioMul = True
                        file_Name = tmpstrStudyID.ToString + strPatientName + ".ano"
                    End If
                    ' Without multi-save, type 2 stops after its database row, and no data file is
                    ' created.
                    If Opertion_Type = 2 And Not bBioMulSave Then
                        Return True
                    End If
                ' Types 3, 4 and 5 differ only in extension and label. Each inserts one row and
                ' returns True even if the insert affected no rows; in that case only a warning is
                ' shown.
                Case 3
                    noeso = "biofiles"
                    strStudyID = tmpstrStudyID
                    file_Name = tmpstrStudyID.ToString + strPatientName + ".vbio"
                    typeName = "虚拟生物反馈"
                    strsql = "insert into Study (病人编号,操作编号,操作类型,操作名称,数据路径,医生,操作者,日期)values('" + SqlText(strPatientNumber) + "','" + tmpstrStudyID.ToString + "','" + SqlText(typeName) + "','" + SqlText(strCatheterName) + "','" + SqlText("\" + noeso + "\" + file_Name) + "','" + SqlText(strDoctorName) + "','" + SqlText(strOperateName) + "','" + Format(Date.Now(), "Short Date") + "')"
                    If clsClass1.DataExecuteNonQuery(oleDbConnection1, strsql) >= 1 Then
                    Else
                        MessageBox.Show("操作数据保存失败！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    If Opertion_Type = 3 Then
                        Return True
                    End If
                Case 4
                    noeso = "biofiles"
                    strStudyID = tmpstrStudyID
                    file_Name = tmpstrStudyID.ToString + strPatientName + ".fbio"
                    typeName = "腹压训练"
                    strsql = "insert into Study (病人编号,操作编号,操作类型,操作名称,数据路径,医生,操作者,日期)values('" + SqlText(strPatientNumber) + "','" + tmpstrStudyID.ToString + "','" + SqlText(typeName) + "','" + SqlText(strCatheterName) + "','" + SqlText("\" + noeso + "\" + file_Name) + "','" + SqlText(strDoctorName) + "','" + SqlText(strOperateName) + "','" + Format(Date.Now(), "Short Date") + "')"
                    If clsClass1.DataExecuteNonQuery(oleDbConnection1, strsql) >= 1 Then
                    Else
                        MessageBox.Show("操作数据保存失败！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    If Opertion_Type = 4 Then
                        Return True
                    End If
                Case 5
                    noeso = "biofiles"
                    strStudyID = tmpstrStudyID
                    file_Name = tmpstrStudyID.ToString + strPatientName + ".gbio"
                    typeName = "肛门松驰训练"
                    strsql = "insert into Study (病人编号,操作编号,操作类型,操作名称,数据路径,医生,操作者,日期)values('" + SqlText(strPatientNumber) + "','" + tmpstrStudyID.ToString + "','" + SqlText(typeName) + "','" + SqlText(strCatheterName) + "','" + SqlText("\" + noeso + "\" + file_Name) + "','" + SqlText(strDoctorName) + "','" + SqlText(strOperateName) + "','" + Format(Date.Now(), "Short Date") + "')"
                    If clsClass1.DataExecuteNonQuery(oleDbConnection1, strsql) >= 1 Then
                    Else
                        MessageBox.Show("操作数据保存失败！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    If Opertion_Type = 5 Then
                        Return True
                    End If
            End Select

            ''=======================
            Dim file_pathName As String = ""
            Dim tPath As String = Application.StartupPath
            ' Joins the startup path and the folder with exactly one backslash, whether or not the
            ' path already ends in one.
            If tPath.Substring(tPath.Length - 1, 1) <> "\" Then
                file_pathName = tPath + "\" + noeso + "\" + file_Name
            Else
                file_pathName = tPath + noeso + "\" + file_Name
            End If
            Files = New System.IO.FileStream(file_pathName, IO.FileMode.Create)
            ' Multi-save biofeedback rows get their own type label; every other file row uses the
            ' shared strCatheterType.
            If bBioMul Then
                typeName = "生物反馈8"
            Else
                typeName = strCatheterType
            End If

            ' The stored data path is relative to the startup folder, for example \esofiles\
            ' followed by the file name.
            strsql = "insert into Study (病人编号,操作编号,操作类型,操作名称,数据路径,医生,操作者,日期)values('" + SqlText(strPatientNumber) + "','" + tmpstrStudyID.ToString + "','" + SqlText(typeName) + "','" + SqlText(strCatheterName) + "','" + SqlText("\" + noeso + "\" + file_Name) + "','" + SqlText(strDoctorName) + "','" + SqlText(strOperateName) + "','" + Format(Date.Now(), "Short Date") + "')"
            If clsClass1.DataExecuteNonQuery(oleDbConnection1, strsql) >= 1 Then
            Else
                MessageBox.Show("操作数据保存失败！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If Not (Files Is Nothing) Then
                ' w is shared and stays open after this method returns; Confirmed_SaveData writes
                ' the rest and closes it.
                w = New BinaryWriter(Files)
                ' fileLength starts at 0 as a placeholder. WriteDataToFile and Confirmed_SaveData
                ' later seek back to offset 0 and overwrite the version string, fileLength and
                ' icon count in place.
                fileLength = 0
                Dim noeso6 As String = ""
                Dim noeso7 As String = ""
                Select Case Opertion_Type
                    Case 6
                        noeso6 = "GDUM"
                        noeso7 = "SolmeNo version 1.0.0"
                    Case 7        'ODOModule
                        noeso6 = "ODDM"
                        noeso7 = "SolmeNo version 1.0.0"
                    Case 8      'ColModule
                        noeso6 = "COLM"
                        noeso7 = "SolmeNo version 1.0.0"
                    Case 0       'EsoModule
                        noeso6 = "ESOM"
                        noeso7 = "SolmeNo version 1.1.0"
                    Case 1       'AnoModule
                        noeso6 = "ANOM"
                        noeso7 = "SolmeNo version 1.4.0"
                    Case 2       'BioModule
                        noeso6 = "BIOM"
                        noeso7 = "SolmeNo version 1.2.0"
                End Select
                ' The in-place rewrite relies on this order: version, length, icon count, patient
                ' id, study number, gender, module tag, symptom, saving rate and channel count,
                ' then two labelled blocks of eight entries. BinaryWriter prefixes each string
                ' with its length, so the rewrite stays aligned only because every version string
                ' used has the same length.
                w.Write(noeso7)
                w.Write(fileLength)
                w.Write(iCustomerIconNum)
                w.Write(strPatientID)
                w.Write(tmpstrStudyID.ToString)
                w.Write(iGender)
                w.Write(noeso6)
                w.Write(primarySymptom)
                w.Write(savingRate)
                w.Write(CurrentRunChannels)
                w.Write("Catheter sensor location set up")
                Dim i As Integer

                ' Always eight entries per block, whatever CurrentRunChannels is.
                For i = 0 To 7
                    w.Write(CatheterLocationArray(i))
                Next i
                w.Write("Catheter set up")
                For i = 0 To 7
                    w.Write(CatheterSensorSetupArray(i))
                Next i
                boolSave = True
                MessageBox.Show("文件 " + file_Name + " 保存成功！", "数据保存提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                boolSave = False
                MessageBox.Show("文件 " + file_Name + " 保存失败！", "数据保存提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return boolSave
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SaveData_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Finishes the file SaveDataF opened. It writes the trailer for the operation type, flushes
    ''' the remaining buffered samples, appends one string per custom icon, then rewrites the header
    ''' prefix and closes w. OperationType must equal the type used in SaveDataF, so the rewritten
    ''' version string matches the first one. w must still be open, or the first write throws and
    ''' the Catch shows a message.
    ''' </summary>
    Public Function Confirmed_SaveData() As Boolean
        Try
            Dim i As Integer
            Dim strVersion As String
            Select Case OperationType
                Case 0 'esophageal
                Case 1 'anorectic
                    ' The anorectal trailer holds the sphincter length, the outer sphincter count,
                    ' then one mark for each of the MaxChannels channels.
                    w.Write("Set Sphincter Length:")
                    w.Write(gSphincterLength)
                    w.Write("Out Sphincter Number:")
                    w.Write(gOSphincterNum)
                    w.Write("Sphincter Mark:")
                    For i = 0 To MaxChannels - 1
                        w.Write(bAS(i))
                    Next i
                Case 2
                    w.Write("Set Sphincter Length:")
                    w.Write(gSphincterLength)
                Case 6
                Case 7
                Case 8
            End Select
            ' Samples are flushed only when SaveDataIndex is 602 or more, and SaveDataIndex - 1 is
            ' passed as the value count.
            If SaveDataIndex - 1 > 600 Then
                WriteDataToFile(SaveDataIndex - 1)
            End If
            If iCustomerIconNum > 0 Then
                ' One string per custom icon. The same count is written again into the header
                ' below, so the two agree.
                For i = 0 To iCustomerIconNum - 1 Step 1
                    w.Write(strArray(i))
                Next
            End If

            ' Seek(0, 0) moves to offset 0 from the beginning of the stream.
            w.Seek(0, 0)
            strVersion = ""
            Select Case OperationType
                Case 0 'esophageal
                    strVersion = "SolmeNo version 1.1.0"
                Case 1 'anorectic
                    strVersion = "SolmeNo version 1.4.0"
                Case 2 'biofeedback
                    strVersion = "SolmeNo version 1.2.0"
                Case 6
                    strVersion = "SolmeNo version 1.0.0"
                Case 7
                    strVersion = "SolmeNo version 1.0.0"
                Case 8
                    strVersion = "SolmeNo version 1.0.0"
            End Select
            ' Overwrites the first header fields in place; the rest of the file stays untouched.
            w.Write(strVersion)
            w.Write(fileLength)
            w.Write(iCustomerIconNum)
            w.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Confirmed_SaveData_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends buffered samples row by row. A row is CurrentRunChannels consecutive SaveData values
    ''' followed by that row's eventArray entry. Afterwards it updates the header and returns the
    ''' writer to the end, so later writes append.
    ''' </summary>
    Private Sub WriteDataToFile(ByVal total As Integer)

        Dim i As Integer
        Dim j As Integer
        Dim nCount As Integer = 0
        Try
            Dim filelengthCount As Long
            Dim BitCount As Integer = 0
            Dim strVersion As String
            ' total / CurrentRunChannels is a floating-point division and CInt rounds to the
            ' nearest integer, so 1600 values on 8 channels give rows 0 to 199.
            For i = 0 To CInt(total / CurrentRunChannels - 1)
                Dim totalCount As Integer = 0

                For j = 0 To CurrentRunChannels - 1

                    ' Counts the zero values in the row. A row is written only if at least one
                    ' channel is non-zero, so all-zero rows and their event entries are dropped.
                    If ((SaveData(CurrentRunChannels * i + j)) = 0) Then
                        totalCount = totalCount + 1
                    End If
                Next j
                If totalCount < CurrentRunChannels Then
                    For j = 0 To CurrentRunChannels - 1
                        w.Write(SaveData(CurrentRunChannels * i + j))
                        ' BitCount counts values written, not bytes. With 8 channels and 200 rows
                        ' of which 10 are all zero, it ends at 1520.
                        BitCount = BitCount + 1

                    Next j

                    w.Write(eventArray(i))
                End If
            Next i
            For i = 0 To CInt(total / CurrentRunChannels - 1)
                ' The event markers of every processed row are cleared, whether or not the row was
                ' written.
                eventArray(i) = 0
            Next i
            ' Seek(0, 1) stays at the current position and returns it, which is the end of the
            ' data just written.
            filelengthCount = w.Seek(0, 1)
            w.Seek(0, 0)
            strVersion = ""
            Select Case OperationType
                Case 0 'esophageal
                    strVersion = "SolmeNo version 1.1.0"
                Case 1 'anorectic
                    strVersion = "SolmeNo version 1.4.0"
                Case 2 'biofeedback
                    strVersion = "SolmeNo version 1.2.0"
            End Select
            w.Write(strVersion)
            ' The header's fileLength becomes the number of values written in this call only; it
            ' is not added to any earlier value.
            fileLength = BitCount
            w.Write(fileLength)
            w.Write(iCustomerIconNum)
            ' Returns to the saved end position, so the trailer and any later writes follow the
            ' data.
            w.Seek(filelengthCount, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WriteDataToFile_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
