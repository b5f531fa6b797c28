Imports System.Data.OleDb

' The program's folder is Application.StartupPath, which in a test run is the test host's folder:
' the shipped files are copied there as a new install has them (ini files the program wrote are
' dropped) and the database is made anew from the shipped schema; the device's data counter starts
' at 0, as in a program just started.
Public Module ProgramFolder

    Public Function NewDatabase() As OleDbConnection
        If Directory.Exists(Path.Combine(Application.StartupPath, "ini")) Then Directory.Delete(Path.Combine(Application.StartupPath, "ini"), True)
        For Each strFolder In {"Data", "ini", "Image", "Picture", "Snd"}
            Dim strFrom As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strFolder)
            If Not Directory.Exists(strFrom) Then Continue For
            For Each strFile In Directory.GetFiles(strFrom, "*", SearchOption.AllDirectories)
                Dim strTo As String = Path.Combine(Application.StartupPath, strFile.Substring(AppDomain.CurrentDomain.BaseDirectory.Length).TrimStart("/"c))
                Directory.CreateDirectory(Path.GetDirectoryName(strTo))
                File.Copy(strFile, strTo, True)
            Next
        Next
        Dim strData As String = Path.Combine(Application.StartupPath, "Data")
        File.Delete(Path.Combine(strData, "GI.mdb"))
        Dim cnn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Data\GI.mdb")
        cnn.Open()
        ManometryApp.Module1.data_index = 0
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

    ' Runs the action while a timer answers every form that opens meanwhile: answer, when given,
    ' may take a form; any other modal form has its title and the texts of its ListView items kept,
    ' then its Yes or OK button pressed, or else it is closed.
    Public Function WhileDialogs(ByVal action As Action, Optional ByVal answer As Func(Of Form, Boolean) = Nothing) As Dictionary(Of String, String)
        Dim seen As New Dictionary(Of String, String)
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim t As New Timer With {.Interval = 100}
        Dim dtGiveUp As Date = Now.AddMinutes(1)
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If before.Contains(f) OrElse Not f.Visible Then Continue For
                                   If Now > dtGiveUp Then
                                       seen("gave up:" & f.Text) = f.Text
                                       f.BeginInvoke(New Action(AddressOf f.Dispose))
                                       Continue For
                                   End If
                                   If answer IsNot Nothing AndAlso answer(f) Then Continue For
                                   If Not f.Modal Then Continue For
                                   seen("title:" & f.Text) = String.Join(" ", Controls(f).Select(Function(c) c.Text))
                                   For Each lv In f.Controls.OfType(Of ListView)()
                                       For Each it As ListViewItem In lv.Items
                                           seen(it.Text) = If(it.SubItems.Count > 1, it.SubItems(1).Text, "")
                                       Next
                                   Next
                                   Dim btn = Controls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK OrElse {"Yes", "OK"}.Contains(b.Text))
                                   If btn IsNot Nothing Then btn.PerformClick() Else f.BeginInvoke(New Action(AddressOf f.Close))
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

    Public Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

End Module
