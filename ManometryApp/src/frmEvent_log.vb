' Shows the Eventlog table in a grid, lets the user filter it by a time range, and saves or
' restores the grid's column widths in a text file in the ini folder under the startup path. Load
' fills the grid and applies any saved widths, while btnDingzhi writes the current widths in the
' same layout Load reads back.
Imports System.Data.SqlClient
Imports System.Windows.Forms.MessageBoxButtons
Imports System.IO

Public Class frmEvent_log
    ''' <summary>
    ''' Created in Load and reused by the filter button.
    ''' </summary>
    Dim clsClass1 As Class1

    Private Sub frmEvent_log_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsClass1 = New Class1
        Try
            Dim strSQL As String = "select * from Eventlog"
            clsClass1.iniDataGridView(dgView, strSQL, "Eventlog")
            ' The label shows RowCount minus one, followed by 条.
            Me.tspLabel.Text = (dgView.RowCount - 1).ToString + "条"
            If File.Exists(Application.StartupPath + "\ini\iniLVEventlog") Then
                Using mfile As System.IO.StreamReader = File.OpenText(Application.StartupPath + "\ini\iniLVEventlog")
                ' The first line holds a column count, and each later line is one column's width,
                ' in order. A file of 3, 100, 80, 120 sets the first three columns to 100, 80 and
                ' 120. A count larger than the grid's column count raises an error that the Catch
                ' below reports.
                Dim count As Integer = CType(mfile.ReadLine().ToString(), Integer)
                For i As Integer = 0 To count - 1
                    dgView.Columns(i).Width = CType(mfile.ReadLine().ToString(), Integer)
                Next i
                mfile.Close()
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "载入_Error", OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' BETWEEN includes both ends, so rows at exactly either picker's time are kept.
            Dim str As String = "select * from Eventlog where 事件发生时间 between '" + Datetime1.Text.ToString + "' and '" + Datetime2.Text.ToString + "'"
            clsClass1.iniDataGridView(dgView, str, "Eventlog")
            Me.tspLabel.Text = (dgView.RowCount - 1).ToString + "条"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnOK_Error", OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnClose_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnDingzhi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDingzhi.Click
        Try
            If File.Exists(Application.StartupPath + "\ini\iniLVEventlog") Then
                File.Delete(Application.StartupPath + "\ini\iniLVEventlog")
            End If
            Dim sw As StreamWriter = File.CreateText(Application.StartupPath + "\ini\iniLVEventlog")
            Dim n As Integer = dgView.Columns.Count
            Dim i As Integer = 0
            ' Writes the layout Load expects: the count first, then one width per column.
            sw.WriteLine(n.ToString())
            For i = 0 To n - 1
                sw.WriteLine(dgView.Columns(i).Width.ToString())
            Next
            sw.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnDingzhi_Error", OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
