Imports System.Data.OleDb

' The program's folder is Application.StartupPath, which in a test run is the test host's folder:
' the shipped files are copied there and the database is made anew from the shipped schema.
Public Module ProgramFolder

    Public Function NewDatabase() As OleDbConnection
        Dim strData As String = Path.Combine(Application.StartupPath, "Data")
        Directory.CreateDirectory(strData)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "GI.sql"), Path.Combine(strData, "GI.sql"), True)
        File.Delete(Path.Combine(strData, "GI.mdb"))
        Dim cnn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Data\GI.mdb")
        cnn.Open()
        Return cnn
    End Function

    Public Sub Execute(ByVal cnn As OleDbConnection, ByVal strSql As String, ByVal ParamArray values() As Object)
        Using cmd As New OleDbCommand(strSql, cnn)
            For Each v In values
                cmd.Parameters.AddWithValue("?", v)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' Runs the action while a timer takes every form that opens meanwhile: the text of each
    ' ListView item and the form's title are kept, then the form is closed.
    Public Function WhileDialogs(ByVal action As Action) As Dictionary(Of String, String)
        Dim seen As New Dictionary(Of String, String)
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If before.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                   seen("title:" & f.Text) = f.Text
                                   For Each lv In f.Controls.OfType(Of ListView)()
                                       For Each it As ListViewItem In lv.Items
                                           seen(it.Text) = If(it.SubItems.Count > 1, it.SubItems(1).Text, "")
                                       Next
                                   Next
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

End Module
