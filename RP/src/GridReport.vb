''' <summary>
''' Helpers for a Grid++Report detail grid: registering the report component, copying rows from an
''' IDataReader or DataTable into the grid's recordset, converting colours to OLE values, and
''' building paths under the application's startup folder. Both fill routines first pair source
''' columns with grid fields by name, then append and post one recordset row per source row.
''' </summary>
Public Class GridReport

  Public Shared Sub RegisterGridppReport()
    Dim blRes As Boolean
    Dim gridppRpt As New grproLib.GridppReport

    ' Register returns False on failure; the user is only warned and the method continues without
    ' throwing.
    blRes = gridppRpt.Register("AAAAAAA")
    If Not blRes Then
      MessageBox.Show("Register Grid++Report Failed, Grid++Report will run in trial mode.", "Register", _
        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If
  End Sub

  Private Structure MatchFieldPairType
    Public grField As grproLib.IGRField
    Public MatchColumnIndex As Integer
  End Structure

  Public Shared Sub FillRecordToReport(ByVal Report As grproLib.IGridppReport, _
    ByVal dr As IDataReader)
    Dim i, nPairCount As Integer
    ' VB array bounds are upper indices, so this holds Min+1 pairs; the Exit For below lets each
    ' column add at most one pair.
    Dim MatchPairs(Math.Min(Report.DetailGrid.Recordset.Fields.Count, dr.FieldCount)) As MatchFieldPairType

    nPairCount = 0
    'O(N^2) efficiency. Other way is sorting first and matching in O(n) efficiency.
    For i = 0 To dr.FieldCount - 1
      For Each grField As grproLib.IGRField In Report.DetailGrid.Recordset.Fields
        ' Names match ignoring case, so column NAME fills field Name; columns with no matching
        ' field are ignored.
        If (String.Compare(grField.Name, dr.GetName(i), True) = 0) Then
          MatchPairs(nPairCount).grField = grField
          MatchPairs(nPairCount).MatchColumnIndex = i
          nPairCount = nPairCount + 1
          Exit For
        End If
      Next
    Next

    While dr.Read()
      Report.DetailGrid.Recordset.Append()
      For i = 0 To nPairCount - 1
        ' Null cells are skipped, leaving the field as Append left it.
        If (Not dr.IsDBNull(MatchPairs(i).MatchColumnIndex)) Then
          MatchPairs(i).grField.Value = dr.GetValue(MatchPairs(i).MatchColumnIndex)
        End If
      Next
      ' Post commits the appended row after its fields are written.
      Report.DetailGrid.Recordset.Post()
    End While
  End Sub

  Public Shared Sub FillRecordToReport(ByVal Report As grproLib.IGridppReport, _
    ByVal dt As DataTable)
    Dim drRow As DataRow
    Dim i, nPairCount As Integer
    Dim MatchPairs(Math.Min(Report.DetailGrid.Recordset.Fields.Count, dt.Columns.Count)) As MatchFieldPairType

    nPairCount = 0
    'O(N^2) efficiency. Other way is sorting first and matching in O(n) efficiency.
    For i = 0 To dt.Columns.Count - 1
      For Each grField As grproLib.IGRField In Report.DetailGrid.Recordset.Fields
        If (String.Compare(grField.Name, dt.Columns(i).ColumnName, True) = 0) Then
          MatchPairs(nPairCount).grField = grField
          MatchPairs(nPairCount).MatchColumnIndex = i
          nPairCount = nPairCount + 1
          Exit For
        End If
      Next
    Next

    For Each drRow In dt.Rows
      Report.DetailGrid.Recordset.Append()
      For i = 0 To nPairCount - 1
        If (Not drRow.IsNull(MatchPairs(i).MatchColumnIndex)) Then
          MatchPairs(i).grField.Value = drRow(MatchPairs(i).MatchColumnIndex)
        End If
      Next
      Report.DetailGrid.Recordset.Post()
    Next

  End Sub

  Public Shared Function RGBToOleColor(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte) As UInt32
    ' Blue goes in the high byte and red in the low: r=255,g=0,b=0 gives 255, b=255 alone gives
    ' 16711680; the maximum 16777215 fits Int32.
    Return Convert.ToUInt32(Convert.ToInt32(b) * 256 * 256 + Convert.ToInt32(g) * 256 + r)
  End Function

  Public Shared Function ColorToOleColor(ByVal Val As Color) As UInt32
    Return RGBToOleColor(Val.R, Val.G, Val.B)
  End Function

  Public Shared Function GetReportTemplatePath() As String
    ' The trailing backslash lets callers append a template file name directly.
    Return Application.StartupPath & "\Samples" & "\Reports" & "\"
  End Function

  Public Shared Function GetDatabaseConnectionString() As String
    Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
      Application.StartupPath & "\Data" & "\GI.mdb"
  End Function

End Class
