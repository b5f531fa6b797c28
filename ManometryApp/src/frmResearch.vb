''' <summary>
''' A search screen for a database: the user picks one of six display names, which maps to a table,
''' then picks a column of that table and types text, and the matching rows are listed in LVPatient.
''' Choosing a table fills the column list from the table's own schema and loads a per-table ini
''' file, whose lines become both the selected columns and the list headers. The setup toolbar
''' button shows a dialog modally, then rereads that ini file and, if a column is already chosen,
''' reruns the search. The form-level TableName and tmpArray carry state between these handlers, so
''' a table must be chosen before either search path can build its query.
''' </summary>
Public Class frmResearch
    Dim clsClass1 As Class1
    Dim instfrmSetupField As frmSetupField
    Dim instfrmPatient As frmPatient
    Dim instfrmDoctor As frmDoctor
    Dim instfrmCatheter As frmCatheter
    Dim TableName As String = ""
    ''' <summary>
    ''' Upper bound for tmpArray while an ini file is read; it is reset to zero before each read and
    ''' ends equal to the number of lines taken.
    ''' </summary>
    Dim tmpCount As Integer = 0
    ''' <summary>
    ''' Starts with one slot. It is emptied when the table changes and resized when an ini file is read, and each line becomes one
    ''' selected column and one header.
    ''' </summary>
    Dim tmpArray(tmpCount) As String

    Private Sub frmResearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        Me.PanLeft.BackColor = Color.FromArgb(107, 132, 220)
        Me.Panel2.BackColor = Color.FromArgb(214, 223, 247)
        PanResearch.Visible = False
        ' Created before any handler runs, because every query below goes through its DataReader
        ' method.
        clsClass1 = New Class1()
        iniVariable()
    End Sub

    Private Sub iniVariable()
        Try
            ' These texts must match the Case labels in cmbTable_SelectedValueChanged exactly, or
            ' choosing an entry leaves TableName unchanged.
            Me.cmbTable.Items.Add("病人基本信息")
            Me.cmbTable.Items.Add("医生基本信息")
            Me.cmbTable.Items.Add("测压基本信息")
            Me.cmbTable.Items.Add("食管测压分析信息")
            Me.cmbTable.Items.Add("肛直肠测压分析信息")
            Me.cmbTable.Items.Add("测压导管信息")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "iniVariable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspResearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspResearch.Click
        Me.PanResearch.Visible = Not Me.PanResearch.Visible
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Both a table and a column must be chosen, but the search text may be empty, and then
            ' like '%%' matches every row that has a value in that column.
            If cmbTable.Text = "" Or cmbField.Text = "" Then
                MessageBox.Show("搜索范围或搜索字段名称不能为空！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim strsql As String = "select "

            ' Joins the ini lines with commas and no comma after the last, so lines A, B, C give
            ' "select A,B,C".
            For j = 0 To tmpArray.Length - 1
                If j = tmpArray.Length - 1 Then
                    strsql = strsql & tmpArray(j).ToString
                Else
                    strsql = strsql & tmpArray(j).ToString & ","
                End If
            Next

            ' Column names are bracket-quoted with any ] doubled, and quotes in the search text
            ' are doubled. With column Name and text o'k, for example, this gives "where [Name]
            ' like '%o''k%'".
            strsql = strsql & " from " & Me.TableName & " where [" & Me.cmbField.Text.Replace("]", "]]") & "] like '%" & txtStrSql.Text.Replace("'", "''") & "%'"

            oleDbReader = clsClass1.DataReader(oleDbConnection1, strsql)
            Me.LVPatient.Items.Clear()
            If oleDbReader.HasRows Then
                Do While oleDbReader.Read
                    ' The first column becomes the item text and the rest become subitems, in the
                    ' same order as the headers taken from the ini file.
                    Dim item As ListViewItem = Me.LVPatient.Items.Add(oleDbReader.GetValue(0).ToString)
                    ' Runs from 0 to FieldCount-2 and reads index i+1, so with 3 fields it reads
                    ' columns 1 and 2 and skips column 0, which is already the item text.
                    For i = 0 To oleDbReader.FieldCount - 2
                        item.SubItems.Add(oleDbReader.GetValue(i + 1).ToString)
                    Next
                Loop
            End If
            oleDbReader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnOK_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspsetfield_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspSetField.Click

        Me.instfrmSetupField = New frmSetupField
        instfrmSetupField.ShowDialog()

        ' The dialog returns no result that is checked here; with no table chosen there is no ini
        ' path to rebuild.
        If Me.TableName = "" Then
            Exit Sub
        End If

        Dim inipath As String = Application.StartupPath & "\ini\ini" & Me.TableName.ToString & ".ini"

        If System.IO.File.Exists(inipath) Then
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(inipath)
            tmpCount = 0
            ' Reads at most 51 lines (0 To 50), and each line grows the array by one with ReDim
            ' Preserve. An empty file reads nothing, so the earlier array stays as it was.
            For i = 0 To 50
                If Not sr.EndOfStream Then
                    ReDim Preserve tmpArray(tmpCount)
                    tmpArray(tmpCount) = sr.ReadLine()
                    tmpCount += 1
                Else
                    Exit For
                End If
            Next
            sr.Close()
            ' Headers are rebuilt only when the file exists, so a missing file keeps the previous
            ' columns and array.
            Me.LVPatient.Columns.Clear()
            Me.LVPatient.Items.Clear()
            For j = 0 To tmpArray.Length - 1
                Me.LVPatient.Columns.Add(tmpArray(j).ToString, 100, HorizontalAlignment.Left)
            Next
        End If

        ' Without a chosen column no query is run; the headers built above stay visible with no
        ' rows.
        If cmbField.Text = "" Then
            Exit Sub
        End If

        Try
        ' The same query building and listing as in btnOK_Click, so the list refreshes right after
        ' the setup dialog closes.
        Dim strsql As String = "select "

        For j = 0 To tmpArray.Length - 1
            If j = tmpArray.Length - 1 Then
                strsql = strsql & tmpArray(j).ToString
            Else
                strsql = strsql & tmpArray(j).ToString & ","
            End If
        Next

        strsql = strsql & " from " & Me.TableName & " where [" & Me.cmbField.Text.Replace("]", "]]") & "] like '%" & txtStrSql.Text.Replace("'", "''") & "%'"

        oleDbReader = clsClass1.DataReader(oleDbConnection1, strsql)
        Me.LVPatient.Items.Clear()
        If oleDbReader.HasRows Then
            Do While oleDbReader.Read
                Dim item As ListViewItem = Me.LVPatient.Items.Add(oleDbReader.GetValue(0).ToString)
                For i = 0 To oleDbReader.FieldCount - 2
                    item.SubItems.Add(oleDbReader.GetValue(i + 1).ToString)
                Next
            Loop
        End If
        oleDbReader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspsetfield_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub cmbTable_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTable.SelectedValueChanged
        Try
            Select Case cmbTable.Text
                Case "病人基本信息"
                    Me.TableName = "Patient"
                Case "医生基本信息"
                    Me.TableName = "Person"
                Case "测压基本信息"
                    Me.TableName = "Study"
                Case "食管测压分析信息"
                    Me.TableName = "ESOMData"
                Case "肛直肠测压分析信息"
                    Me.TableName = "ANOMData"
                Case "测压导管信息"
                    Me.TableName = "Catheter"
            End Select

            ' Clearing the field text makes both search paths stop until a column of the new table
            ' is picked.
            Me.cmbField.Items.Clear()
            Me.cmbField.Text = ""

            ' The query is used only for its schema: GetName gives each column name in table
            ' order, and no rows are read.
            Dim strsql As String = "select * from " & Me.TableName.ToString
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strsql)
            Dim fieldCount As Integer = oleDbReader.FieldCount
            For i = 0 To fieldCount - 1
                Me.cmbField.Items.Add(oleDbReader.GetName(i).ToString)
            Next
            oleDbReader.Close()
            Dim inipath As String = Application.StartupPath & "\ini\ini" & Me.TableName.ToString & ".ini"

            ' Emptied before the ini check, so selected columns from the previous table can never
            ' carry over to this one.
            tmpArray = New String() {}
            If System.IO.File.Exists(inipath) Then
                Dim sr As System.IO.StreamReader = System.IO.File.OpenText(inipath)
                tmpCount = 0
                For i = 0 To 50
                    If Not sr.EndOfStream Then
                        ReDim Preserve tmpArray(tmpCount)
                        tmpArray(tmpCount) = sr.ReadLine()
                        tmpCount += 1
                    Else
                        Exit For
                    End If
                Next
                sr.Close()
                Me.LVPatient.Columns.Clear()
                Me.LVPatient.Items.Clear()
                For j = 0 To tmpArray.Length - 1
                    Me.LVPatient.Columns.Add(tmpArray(j).ToString, 100, HorizontalAlignment.Left)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "cmbTable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Hides the panel without clearing the chosen table, field or results.
        Me.PanResearch.Visible = False
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Each click makes a new dialog instance and blocks this form until the dialog closes.
        instfrmPatient = New frmPatient
        instfrmPatient.ShowDialog()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        instfrmDoctor = New frmDoctor
        instfrmDoctor.ShowDialog()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        instfrmCatheter = New frmCatheter
        instfrmCatheter.ShowDialog()
    End Sub
End Class
