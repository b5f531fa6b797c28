Imports System.Data.OleDb
Imports System.Reflection

' The program's folder is Application.StartupPath, which in a test run is the test host's folder:
' the shipped files are copied there as a new install has them (ini files the program wrote are
' dropped) and the database is made anew from the shipped schema. The program's own state is put
' back as a program just started has it: the device is closed as frmMain closes it, and every
' variable of its modules gets back the value it had before the first test ran. The test host's
' folder belongs to the machine's .NET SDK, so a run holds a lock on it from its first test to its
' end, and a second run started meanwhile waits for it.
Public Module ProgramFolder

    Private ReadOnly StartState As New Dictionary(Of FieldInfo, Object)
    Private fsLock As FileStream

    ' bModules: the customer's registration of the three examination modules (ini\InspectProject,
    ' as 检查项目配置 writes it), which a new install doesn't have.
    Public Function NewDatabase(Optional ByVal bModules As Boolean = True) As OleDbConnection
        ProgramJustStarted()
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
        If bModules Then File.WriteAllText(Path.Combine(Application.StartupPath, "ini", "InspectProject"), "7" & vbCrLf)
        Dim strData As String = Path.Combine(Application.StartupPath, "Data")
        File.Delete(Path.Combine(strData, "GI.mdb"))
        Dim cnn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Data\GI.mdb")
        cnn.Open()
        Return cnn
    End Function

    Private Sub ProgramJustStarted()
        Dim fields = {GetType(ManometryApp.Module1), GetType(ManometryApp.ModulFtd2XX)}.SelectMany(Function(t) t.GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)).Where(Function(fi) Not fi.IsLiteral AndAlso Not fi.IsInitOnly).ToList()
        If StartState.Count = 0 Then
            fsLock = New FileStream(Path.Combine(Application.StartupPath, "ManometryTests.lock"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
            Do
                Try
                    fsLock.Lock(0, 1)
                    Exit Do
                Catch ex As IOException
                    Threading.Thread.Sleep(1000)
                End Try
            Loop
            For Each fi In fields
                Dim v = fi.GetValue(Nothing)
                StartState(fi) = If(TypeOf v Is Array, DirectCast(v, Array).Clone(), v)
            Next
            Return
        End If
        If ManometryApp.Module1.LinkDeviceOK Then ManometryApp.ModulFtd2XX.FT_Close(ManometryApp.ModulFtd2XX.FT_Handle)
        If ManometryApp.Module1.oleDbConnection1 IsNot Nothing Then ManometryApp.Module1.oleDbConnection1.Close()
        For Each fi In fields
            Dim v = StartState(fi)
            fi.SetValue(Nothing, If(TypeOf v Is Array, DirectCast(v, Array).Clone(), v))
        Next
    End Sub

    Public Sub Execute(ByVal cnn As OleDbConnection, ByVal strSql As String, ByVal ParamArray values() As Object)
        Using cmd As New OleDbCommand(strSql, cnn)
            For Each v In values
                cmd.Parameters.AddWithValue("?", v)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' Runs the action while a timer answers every form that opens meanwhile and that no newer modal
    ' form covers (a covered form takes no click): answer, when given, may take a form; any other
    ' modal form has its title and the texts of its ListView items kept, then its Yes or OK button pressed, or else its DialogResult
    ' set to Cancel (again a second later, should it still be there). A box whose title tells of
    ' an error, or three minutes gone, fail the test: the forms opened meanwhile are ended (modal
    ' ones through their DialogResult, message boxes answered) and the failure is raised once the
    ' action returns. What may open a box runs from the form's own queue, never inside the tick.
    Public Function WhileDialogs(ByVal action As Action, Optional ByVal answer As Func(Of Form, Boolean) = Nothing) As Dictionary(Of String, String)
        Dim seen As New Dictionary(Of String, String)
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim t As New Timer With {.Interval = 100}
        Dim dtGiveUp As Date = Now.AddMinutes(3)
        Dim strFailed As String = Nothing
        Dim answered As New Dictionary(Of Form, Date)
        AddHandler t.Tick, Sub()
                               Dim forms = Application.OpenForms.Cast(Of Form)().Where(Function(f) Not before.Contains(f) AndAlso f.Visible).ToList()
                               If strFailed Is Nothing AndAlso Now > dtGiveUp AndAlso forms.Count > 0 Then strFailed = "gave up on " & String.Join(", ", forms.Select(Function(f) f.Text))
                               For Each f As Form In forms
                                   If forms.Skip(forms.IndexOf(f) + 1).Any(Function(m) m.Modal) Then Continue For
                                   Dim bFailing As Boolean = strFailed IsNot Nothing
                                   If Not bFailing AndAlso answer IsNot Nothing AndAlso answer(f) Then Continue For
                                   If Not f.Modal Then
                                       If bFailing AndAlso Not forms.Any(Function(m) m.Modal) Then f.BeginInvoke(New Action(AddressOf f.Dispose))
                                       Continue For
                                   End If
                                   Dim strText As String = TextOf(f)
                                   If Not bFailing Then
                                       If f.Text.ToUpper().Contains("ERROR") OrElse f.Text.Contains("错误") Then strFailed = f.Text & ": " & strText
                                       seen("title:" & f.Text) = strText
                                       For Each lv In f.Controls.OfType(Of ListView)()
                                           For Each it As ListViewItem In lv.Items
                                               seen(it.Text) = If(it.SubItems.Count > 1, it.SubItems(1).Text, "")
                                           Next
                                       Next
                                   End If
                                   If answered.ContainsKey(f) AndAlso Now < answered(f).AddSeconds(1) Then Continue For
                                   answered(f) = Now
                                   Dim btn = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK OrElse {"Yes", "OK"}.Contains(b.Text))
                                   If btn IsNot Nothing AndAlso (Not bFailing OrElse f.GetType().Name = "MessageBoxForm") Then
                                       f.BeginInvoke(New Action(AddressOf btn.PerformClick))
                                   Else
                                       f.BeginInvoke(Sub() f.DialogResult = If(bFailing, DialogResult.Abort, DialogResult.Cancel))
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        If strFailed IsNot Nothing Then Assert.Fail(strFailed)
        Return seen
    End Function

    ' The texts a form shows: its message, when it is a message box, then its controls' texts.
    Public Function TextOf(ByVal f As Form) As String
        Dim fiMessage = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return String.Join(" ", If(fiMessage Is Nothing, {}, {CStr(fiMessage.GetValue(f))}).Concat(AllControls(f).Select(Function(c) c.Text)))
    End Function

    Public Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

End Module
