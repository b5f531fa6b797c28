Imports System.Data.OleDb
Imports System.Reflection
Imports ManometryApp

' Helpers of the tests that drive the program's forms.
Public Module ProgramForms

    ' Raises an event a user raises by hand (Click, LinkClicked) through the control's own On… method.
    Public Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
        ctl.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(ctl, {e})
    End Sub

    Public Function RowOf(ByVal dg As DataGridView, ByVal strFirstCell As String) As Integer
        Return dg.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(0).Value.ToString() = strFirstCell).Index
    End Function

    Public Sub ClickRow(ByVal dg As DataGridView, ByVal strFirstCell As String)
        dg.CurrentCell = dg.Rows(RowOf(dg, strFirstCell)).Cells(0)
        Raise(dg, "OnClick", EventArgs.Empty)
    End Sub

    ' Starts the program as it starts itself, with the catheter style chosen in frmHardSelected;
    ' the forms that open meanwhile go to answer, or are recorded and pressed OK or closed.
    Public Function StartProgram(ByVal answer As Func(Of Form, Boolean), Optional ByVal bSolid As Boolean = False) As Dictionary(Of String, String)
        Return WhileDialogs(Sub() GetType(frmMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}),
            Function(f)
                Dim fh = TryCast(f, frmHardSelected)
                If fh Is Nothing Then Return answer(f)
                If fh.Tag Is Nothing Then
                    fh.Tag = "OK"
                    fh.rdoSolid.Checked = bSolid
                    fh.rdoLiquid.Checked = Not bSolid
                    fh.BeginInvoke(New Action(AddressOf fh.btnOK.PerformClick))
                End If
                Return True
            End Function)
    End Function

    ' Starts the program on the liquid catheter and, once its main window has finished loading,
    ' runs the job on it, then closes it (its exit question answered Yes).
    Public Function InMainWindow(ByVal job As Action(Of frmMain), Optional ByVal answer As Func(Of Form, Boolean) = Nothing) As Dictionary(Of String, String)
        Dim bStarted As Boolean
        Return StartProgram(Function(f)
                                Dim frm = TryCast(f, frmMain)
                                If frm Is Nothing Then Return answer IsNot Nothing AndAlso answer(f)
                                If Not bStarted AndAlso frm.BlueToothTimer.Enabled Then
                                    bStarted = True
                                    frm.BeginInvoke(Sub()
                                                        job(frm)
                                                        If Not frm.IsDisposed Then frm.Close()
                                                    End Sub)
                                End If
                                Return True
                            End Function)
    End Function

    ' What the main window does before a recording: the first doctor and operator, the programme,
    ' the catheter chosen in frmMCatheter (answered by ChooseTheCatheter), then the menu item
    ' that opens the recording form.
    Public Sub StartRecording(ByVal frm As frmMain, ByVal strProgramme As String, ByVal menu As ToolStripMenuItem)
        frm.cmbDoctor.SelectedIndex = 0
        frm.cmbNurse.SelectedIndex = 0
        frm.cmbPrograme.SelectedItem = strProgramme
        frm.BeginInvoke(New Action(Sub()
                                       Call New frmMCatheter().ShowDialog()
                                       menu.PerformClick()
                                   End Sub))
    End Sub

    ' The device as the main window's start leaves it for a recording form: linked, and the tank
    ' at the pressure of ini\iniTankPressure.ini, sent and kept in CurrentPressure (the stand-in
    ' keeps what an earlier test sent).
    Public Sub LinkTheDevice()
        Linkdevice_FT245R(hardstr)
        CurrentPressure = CInt(File.ReadAllLines(Path.Combine(Application.StartupPath, "ini", "iniTankPressure.ini"))(0))
        Call New ClsProtocol().HardwareProtocolStatus(1, 0, 0, CurrentPressure)
    End Sub

    ' frmMCatheter with its one catheter listed: OK, once.
    Public Function ChooseTheCatheter(ByVal f As Form) As Boolean
        Dim fm = TryCast(f, frmMCatheter)
        If fm Is Nothing Then Return False
        If fm.dgCatheter.RowCount = 1 AndAlso fm.Tag Is Nothing Then
            fm.Tag = "OK"
            fm.BeginInvoke(New Action(AddressOf fm.btnOK.PerformClick))
        End If
        Return True
    End Function

    ' The program's shared connection, opened as the main window opens it at start.
    Public Sub LinkDatabase()
        Dim cls As New Class1
        cls.LinkAccess()
    End Sub

    ' Each row of the query as its values joined by "|".
    Public Function Rows(ByVal cnn As OleDbConnection, ByVal strSql As String, ByVal ParamArray values() As Object) As List(Of String)
        Dim lst As New List(Of String)
        Using cmd As New OleDbCommand(strSql, cnn)
            For Each v In values
                cmd.Parameters.AddWithValue("?", v)
            Next
            Using dr = cmd.ExecuteReader()
                While dr.Read()
                    lst.Add(String.Join("|", Enumerable.Range(0, dr.FieldCount).Select(Function(i) dr.GetValue(i).ToString())))
                End While
            End Using
        End Using
        Return lst
    End Function

    ' Pictures of frmMCatheter beside the program (the shipped Image folder).
    Public Sub CopyImages()
        Dim strTarget As String = Path.Combine(Application.StartupPath, "Image")
        Directory.CreateDirectory(strTarget)
        For Each strFile In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Image"))
            File.Copy(strFile, Path.Combine(strTarget, Path.GetFileName(strFile)), True)
        Next
    End Sub

End Module
