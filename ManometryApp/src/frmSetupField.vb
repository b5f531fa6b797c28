''' <summary>
''' Lets the user choose which columns of six database tables are ticked, and stores each table's
''' chosen column names one per line in a text file in the application's ini folder. On load, the
''' combo box entries and two parallel arrays of table names and file names are filled. Then any
''' missing file is seeded with every column of its table. Choosing a table maps its display text to
''' a table name, reads that table's file, and lists the table's columns with the saved ones ticked.
''' OK rewrites that table's file from the ticks, and Cancel closes without writing.
''' </summary>
Public Class frmSetupField

    ''' <summary>
    ''' Every table read in this form goes through its DataReader call.
    ''' </summary>
    Private clsClass1 As Class1
    ''' <summary>
    ''' Holds the table picked in the combo box and keeps its last value until another known entry
    ''' is chosen; btnOK_Click builds its file name from it.
    ''' </summary>
    Private TableName As String
    ''' <summary>
    ''' Parallel to iniFileName and to the combo box entries: index i pairs a table with its file
    ''' base name, so all three lists must keep the same order.
    ''' </summary>
    Private strTableName(5) As String
    Private iniFileName(5) As String

    Private Sub frmSetupField_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' iniVariable must run before iniTableFieldName, which reads both arrays.
        clsClass1 = New Class1
        iniVariable()
        iniTableFieldName()
    End Sub

    Private Sub iniVariable()
        Try
            cmbTable.Items.Add("病人基本信息")
            cmbTable.Items.Add("医生基本信息")
            cmbTable.Items.Add("测压基本信息")
            cmbTable.Items.Add("食管测压分析信息")
            cmbTable.Items.Add("肛直肠测压分析信息")
            cmbTable.Items.Add("测压导管信息")

            strTableName(0) = "Patient"
            strTableName(1) = "Person"
            strTableName(2) = "Study"
            strTableName(3) = "ESOMData"
            strTableName(4) = "ANOMData"
            strTableName(5) = "Catheter"

            iniFileName(0) = "iniPatient"
            iniFileName(1) = "iniPerson"
            iniFileName(2) = "iniStudy"
            iniFileName(3) = "iniESOMData"
            iniFileName(4) = "iniANOMData"
            iniFileName(5) = "iniCatheter"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "iniVariable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' For each of the six tables without a file yet, this writes every column name of the table,
    ''' so the first time a table is opened all its columns show ticked. Files that already exist
    ''' are left untouched, which keeps earlier choices.
    ''' </summary>
    Private Sub iniTableFieldName()
        Try
            Dim stringSQL As String
            Dim trFileName As IO.StreamWriter
            Dim strFilePath As String = Application.StartupPath & "\ini\"
            Dim i As Integer
            For i = 0 To 5
                ' The ini folder is not created here; if it is absent, CreateText throws and the
                ' catch ends the loop for the remaining tables.
                If IO.File.Exists(strFilePath & iniFileName(i) & ".ini") = False Then
                    stringSQL = "select * from " & strTableName(i)
                    ' The query is used only for the reader's column names; no rows are read.
                    oleDbReader = clsClass1.DataReader(oleDbConnection1, stringSQL)
                    Dim oleDbFieldCount As Integer = oleDbReader.FieldCount
                    trFileName = IO.File.CreateText(strFilePath & iniFileName(i) & ".ini")
                    Dim j As Integer
                    For j = 0 To oleDbFieldCount - 1
                        trFileName.WriteLine(oleDbReader.GetName(j).ToString)
                    Next
                    trFileName.Close()
                    oleDbReader.Close()
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "iniTableFieldName_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmbTable_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTable.SelectedValueChanged
        Try
            CheckLBox.Items.Clear()
            ' Text that matches no entry leaves TableName unchanged.
            Select Case cmbTable.Text
                Case "病人基本信息"
                    TableName = "Patient"
                Case "医生基本信息"
                    TableName = "Person"
                Case "测压基本信息"
                    TableName = "Study"
                Case "食管测压分析信息"
                    TableName = "ESOMData"
                Case "肛直肠测压分析信息"
                    TableName = "ANOMData"
                Case "测压导管信息"
                    TableName = "Catheter"
            End Select

            Dim iniFileName As String
            iniFileName = ""
            ' Builds "ini" plus the table name plus ".ini"; for example, Study gives iniStudy.ini,
            ' which matches iniFileName(2) from iniVariable plus the extension.
            Select Case TableName
                Case strTableName(0)
                    iniFileName = "ini" & strTableName(0) & ".ini"
                Case strTableName(1)
                    iniFileName = "ini" & strTableName(1) & ".ini"
                Case strTableName(2)
                    iniFileName = "ini" & strTableName(2) & ".ini"
                Case strTableName(3)
                    iniFileName = "ini" & strTableName(3) & ".ini"
                Case strTableName(4)
                    iniFileName = "ini" & strTableName(4) & ".ini"
                Case strTableName(5)
                    iniFileName = "ini" & strTableName(5) & ".ini"
            End Select
            Dim strFileName As String
            strFileName = Application.StartupPath & "\ini\" & iniFileName
            Dim trFileName As IO.StreamReader
            Dim i As Integer = 0
            Dim strChecked() As String
            ' strChecked starts with one element, so a missing or empty file still leaves a
            ' length-1 array for the matching loop below.
            ReDim strChecked(i)
            If IO.File.Exists(strFileName) Then
                trFileName = IO.File.OpenText(strFileName)
                Dim k As Integer
                For k = 0 To 50
                    If trFileName.EndOfStream = False Then
                        ' Grows the array one slot per line, keeping earlier entries.
                        ReDim Preserve strChecked(i)
                        strChecked(i) = trFileName.ReadLine
                        i = i + 1
                    Else
                        Exit For
                    End If
                Next
                trFileName.Close()
            End If

            Dim stringSQL As String
            stringSQL = "select * from " & TableName.ToString
            oleDbReader = clsClass1.DataReader(oleDbConnection1, stringSQL)
            Dim oleDbFieldCount As Integer = oleDbReader.FieldCount
            Dim r As Integer
            ' Each column is ticked only if some saved line equals its name exactly; for example,
            ' a file holding "Name" and "Age" ticks those two columns of the table and leaves the
            ' rest unticked.
            For r = 0 To oleDbFieldCount - 1
                Dim B As Boolean = False
                Dim s As Integer
                For s = 0 To strChecked.Length - 1
                    If strChecked(s) = oleDbReader.GetName(r).ToString Then
                        B = True
                    End If
                Next
                If B Then
                    CheckLBox.Items.Add(oleDbReader.GetName(r).ToString, True)
                Else
                    CheckLBox.Items.Add(oleDbReader.GetName(r).ToString, False)
                End If
            Next
            oleDbReader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "cmbTable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the current ticks for the selected table as its file, in list order, replacing any
    ''' earlier file.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim iniFileName As String
            iniFileName = ""
            Select Case TableName
                Case strTableName(0)
                    iniFileName = "ini" & strTableName(0) & ".ini"
                Case strTableName(1)
                    iniFileName = "ini" & strTableName(1) & ".ini"
                Case strTableName(2)
                    iniFileName = "ini" & strTableName(2) & ".ini"
                Case strTableName(3)
                    iniFileName = "ini" & strTableName(3) & ".ini"
                Case strTableName(4)
                    iniFileName = "ini" & strTableName(4) & ".ini"
                Case strTableName(5)
                    iniFileName = "ini" & strTableName(5) & ".ini"
            End Select
            Dim strFileName As String
            strFileName = Application.StartupPath & "\ini\" & iniFileName

            ' The old file is deleted before CreateText writes the new one, so only the current
            ' ticks remain. If nothing is ticked, the file ends up empty. Because the file then
            ' exists, iniTableFieldName will not reseed it, and the table opens with no columns
            ' ticked.
            If IO.File.Exists(strFileName) Then
                IO.File.Delete(strFileName)
            End If
            Dim trFileName As IO.StreamWriter
            trFileName = IO.File.CreateText(strFileName)
            Dim i As Integer
            For i = 0 To CheckLBox.Items.Count - 1
                If CheckLBox.GetItemChecked(i) Then
                    trFileName.WriteLine(CheckLBox.Items.Item(i).ToString)
                End If
            Next
            trFileName.Close()
            ' The form closes only after the file is written; on an error the message box shows
            ' and the form stays open.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnOK_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
