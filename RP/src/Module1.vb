' Shared globals for OLE DB access to the GI.mdb Access file and for report display settings.
Imports System.Data.OleDb

Module Module1
    Public rptFilename1 As String
    ''' <summary>
    ''' Upper bound 50 gives 51 slots; str_ReportTitle likewise holds four.
    ''' </summary>
    Public intGridWidth(50) As Integer
    Public blBtType As Boolean = False
    Public str_ReportTitle(3) As String
    ''' <summary>
    ''' Same Jet string that GetDatabaseConnectionString builds.
    ''' </summary>
    Public strConnAccess As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Data" & "\GI.mdb"
    Public PanStudyID As String
    Public PatientID As String
    Public oleDbConnection1 As OleDbConnection
    Public ds As DataSet
    Public oleDbCmd As OleDbCommand
    Public oleDbReader As OleDbDataReader
    Public oleDbAdp As OleDbDataAdapter
    Public strConncet As String
    Public bResultShow As Boolean = True
    Public bSuggestShow As Boolean = True
    Public bTreatTimeShow As Boolean = False
End Module
