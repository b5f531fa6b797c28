' Stand-in for Microsoft.Office.Interop.Excel (Excel automation), as the patient export uses it:
' a new workbook, its first sheet filled cell by cell, SaveAs. No Excel is needed: SaveAs writes
' the workbook with NPOI, in the format given, else as .xls when the name ends in .xls and as
' .xlsx otherwise.
' Only these type names are defined: frmAnalmanometry.Calibration.vb imports this namespace.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Namespace Global.Microsoft.Office.Interop.Excel

    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub Quit()
        End Sub
    End Class

    Public Enum XlFileFormat
        xlOpenXMLWorkbook = 51
        xlExcel8 = 56
    End Enum

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Return New Workbook
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly lstSheets As New List(Of Worksheet) From {New Worksheet}

        ''' <summary>1-based, as in Excel.</summary>
        Public ReadOnly Property Worksheets(ByVal iIndex As Integer) As Worksheet
            Get
                Return lstSheets(iIndex - 1)
            End Get
        End Property

        Public Sub SaveAs(ByVal strFileName As String, Optional ByVal FileFormat As XlFileFormat = 0)
            Dim wb As IWorkbook
            If FileFormat = XlFileFormat.xlExcel8 OrElse (FileFormat = 0 AndAlso String.Compare(Path.GetExtension(strFileName), ".xls", True) = 0) Then
                wb = New HSSFWorkbook
            Else
                wb = New XSSFWorkbook
            End If
            For i As Integer = 0 To lstSheets.Count - 1
                Dim sh As ISheet = wb.CreateSheet("Sheet" & (i + 1))
                For Each kv As KeyValuePair(Of Point, Range) In lstSheets(i).dicCells
                    If kv.Value.Value Is Nothing Then Continue For
                    Dim row As IRow = sh.GetRow(kv.Key.Y - 1)
                    If row Is Nothing Then row = sh.CreateRow(kv.Key.Y - 1)
                    Dim cell As ICell = row.CreateCell(kv.Key.X - 1)
                    Dim v As Object = kv.Value.Value
                    If TypeOf v Is String OrElse Not IsNumeric(v) Then
                        cell.SetCellValue(v.ToString)
                    Else
                        cell.SetCellValue(CDbl(v))
                    End If
                Next
            Next
            Using fs As New FileStream(strFileName, FileMode.Create)
                wb.Write(fs)
            End Using
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class Worksheet
        Friend ReadOnly dicCells As New Dictionary(Of Point, Range)

        ''' <summary>1-based row and column, as in Excel.</summary>
        Public ReadOnly Property Cells(ByVal iRow As Integer, ByVal iColumn As Integer) As Range
            Get
                Dim key As New Point(iColumn, iRow)
                If Not dicCells.ContainsKey(key) Then dicCells.Add(key, New Range)
                Return dicCells(key)
            End Get
        End Property
    End Class

    Public Class Range
        Public Property Value As Object
    End Class

End Namespace
