' Stand-in for Grid++Report's report object (grproLib), a renderer that can't be had here.
' It keeps what the report code gives it (parameters by name, the pictures loaded into its
' controls, the hidden boxes and the detail records) and PrintPreview shows them in a plain form.
Namespace Global.grproLib

    Public Interface IGRField
        ReadOnly Property Name As String
        Property Value As Object
    End Interface

    Public Interface IGridppReport
        ReadOnly Property DetailGrid As GRDetailGrid
    End Interface

    Public Class GRParameter
        Public Property AsString As String = ""
    End Class

    Public Class GRPictureBox
        Public Property FileName As String = ""
        Public Sub LoadFromFile(ByVal strFile As String)
            FileName = strFile
        End Sub
    End Class

    Public Class GRStaticBox
        Public Property Visible As Boolean = True
    End Class

    Public Class GRControl
        Public ReadOnly Property AsPictureBox As New GRPictureBox
        Public ReadOnly Property AsStaticBox As New GRStaticBox
    End Class

    Public Class GRRecordset
        ' The fields come from a report template; none is loaded here.
        Public ReadOnly Property Fields As New List(Of IGRField)
        Public ReadOnly Property Records As New List(Of Object())
        ''' <summary>
        ''' Append does nothing here, whereas Grid++Report starts a new record with it; Post alone
        ''' stores the current field values as one row.
        ''' </summary>
        Public Sub Append()
        End Sub
        Public Sub Post()
            Records.Add(Fields.Select(Function(f) f.Value).ToArray())
        End Sub
    End Class

    Public Class GRDetailGrid
        Public ReadOnly Property Recordset As New GRRecordset
    End Class

    Public Class GridppReport
        Implements IGridppReport

        Private ReadOnly dicParameters As New Dictionary(Of String, GRParameter)
        Private ReadOnly dicControls As New Dictionary(Of String, GRControl)
        Public ReadOnly Property DetailGrid As New GRDetailGrid Implements IGridppReport.DetailGrid

        ''' <summary>
        ''' Unlike Grid++Report, which checks the registration key it is given, this accepts any key
        ''' and returns True.
        ''' </summary>
        Public Function Register(ByVal strKey As String) As Boolean
            Return True
        End Function

        Public ReadOnly Property Parameters(ByVal strName As String) As GRParameter
            Get
                If Not dicParameters.ContainsKey(strName) Then dicParameters(strName) = New GRParameter
                Return dicParameters(strName)
            End Get
        End Property

        Public Function ControlByName(ByVal strName As String) As GRControl
            If Not dicControls.ContainsKey(strName) Then dicControls(strName) = New GRControl
            Return dicControls(strName)
        End Function

        ''' <summary>
        ''' Unlike Grid++Report, which renders the report template, this lists every parameter ever
        ''' read or set, each picture path, each hidden box and each detail row.
        ''' </summary>
        Public Sub PrintPreview(ByVal bShowModal As Boolean)
            Dim frm As New Form With {.Text = "打印预览", .Width = 640, .Height = 480}
            Dim lv As New ListView With {.Name = "lvReport", .Dock = DockStyle.Fill, .View = View.Details}
            lv.Columns.Add("名称", 160)
            lv.Columns.Add("内容", 440)
            For Each kv In dicParameters
                lv.Items.Add(kv.Key).SubItems.Add(kv.Value.AsString)
            Next
            For Each kv In dicControls
                If kv.Value.AsPictureBox.FileName <> "" Then lv.Items.Add(kv.Key).SubItems.Add(kv.Value.AsPictureBox.FileName)
                If Not kv.Value.AsStaticBox.Visible Then lv.Items.Add(kv.Key).SubItems.Add("(隐藏)")
            Next
            For Each row In DetailGrid.Recordset.Records
                lv.Items.Add("明细").SubItems.Add(String.Join(", ", row))
            Next
            frm.Controls.Add(lv)
            If bShowModal Then frm.ShowDialog() Else frm.Show()
        End Sub

    End Class

End Namespace
