' Part of the stand-ins for the outside analysers ESOM.exe and ANOM.exe (also compiled into ANOM):
' the recording as the program's ClsSaveData writes it with a BinaryWriter, and the result files
' that frmMain.InportReportData reads back; ESOM.vb and ANOM.vb compute the figures.
Imports System.Globalization
Imports System.IO

Friend Class Recording
    Public PatientID, StudyID, ModuleName As String
    Public Gender, Rate, Channels As Integer
    Public SphincterLength As Single
    ' Per recorded channel (in the order of the rows): the sensor position and, for ANOM, the
    ' sphincter mark.
    Public Location() As Single
    Public Sphincter() As Boolean
    Public Rows As New List(Of Single())
    Public Events As New List(Of Integer)

    ''' <summary>
    ''' Header: version, count of values, count of custom marks, patient, study, gender, module
    ''' (ESOM, ANOM, BIOM), symptom, samples a second, channels, then a caption, 8 sensor positions,
    ''' a caption and 8 channel flags. ANOM adds sphincter length, outer sphincter number and 8
    ''' sphincter marks, BIOM the length alone. Then one row a sample: a Single a channel and the
    ''' Integer event code of that sample.
    ''' </summary>
    Public Sub New(ByVal strFile As String)
        Using r As New BinaryReader(File.OpenRead(strFile))
            r.ReadString()
            Dim iValues As Integer = r.ReadInt32()
            r.ReadInt32()
            PatientID = r.ReadString() : StudyID = r.ReadString() : Gender = r.ReadInt32()
            ModuleName = r.ReadString() : r.ReadInt32() : Rate = r.ReadInt32() : Channels = r.ReadInt32()
            Dim sLocation(7) As Single, iSetup(7) As Integer, bMark(7) As Boolean
            r.ReadString()
            For i As Integer = 0 To 7 : sLocation(i) = r.ReadSingle() : Next
            r.ReadString()
            For i As Integer = 0 To 7 : iSetup(i) = r.ReadInt32() : Next
            If ModuleName = "ANOM" OrElse ModuleName = "BIOM" Then
                r.ReadString() : SphincterLength = r.ReadSingle()
            End If
            If ModuleName = "ANOM" Then
                r.ReadString() : r.ReadInt32() : r.ReadString()
                For i As Integer = 0 To 7 : bMark(i) = r.ReadBoolean() : Next
            End If
            ' Recorded channel j is the j-th channel switched on in the set-up.
            Dim lstOn As List(Of Integer) = Enumerable.Range(0, 8).Where(Function(i) iSetup(i) <> 0).ToList()
            If lstOn.Count < Channels Then lstOn = Enumerable.Range(0, 8).ToList()
            ReDim Location(Channels - 1), Sphincter(Channels - 1)
            For j As Integer = 0 To Channels - 1
                Location(j) = sLocation(lstOn(j)) : Sphincter(j) = bMark(lstOn(j))
            Next
            Do While Rows.Count * Channels < iValues
                Dim row(Channels - 1) As Single
                For j As Integer = 0 To Channels - 1 : row(j) = r.ReadSingle() : Next
                Rows.Add(row)
                Events.Add(r.ReadInt32())
            Loop
        End Using
        If Rate <= 0 Then Rate = 10
    End Sub

    Public Function Channel(ByVal j As Integer) As Single()
        Return Rows.Select(Function(row) row(j)).ToArray()
    End Function

    ''' <summary>Samples at which an event code in [iFrom, iTo] was marked.</summary>
    Public Function Marks(ByVal iFrom As Integer, ByVal iTo As Integer) As List(Of Integer)
        Return Enumerable.Range(0, Events.Count).Where(Function(i) Events(i) >= iFrom AndAlso Events(i) <= iTo).ToList()
    End Function

    ''' <summary>The samples of a channel from a mark on, for iSeconds.</summary>
    Public Function Window(ByVal sValues() As Single, ByVal iMark As Integer, ByVal iSeconds As Integer) As Single()
        Return sValues.Skip(iMark).Take(Rate * iSeconds).ToArray()
    End Function

    Public Shared Function Median(ByVal sValues As IEnumerable(Of Single)) As Single
        Dim s() As Single = sValues.OrderBy(Function(v) v).ToArray()
        If s.Length = 0 Then Return 0
        Return s(s.Length \ 2)
    End Function

    ''' <summary>A figure as the result files hold it: one decimal, or blank when there is none.</summary>
    Public Shared Function Fmt(ByVal v As Double) As String
        If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Return ""
        Return v.ToString("0.0", CultureInfo.InvariantCulture)
    End Function

    Public Shared Function Fmt(ByVal values As IEnumerable(Of Single), ByVal how As Func(Of IEnumerable(Of Single), Single)) As String
        If Not values.Any() Then Return ""
        Return Fmt(how(values))
    End Function

    ''' <summary>
    ''' The folder of the program beside which the stand-in lies. The program starts it with a path
    ''' written with "\" (StartupPath &amp; "\ESOM.exe"), which on Mono is no separator.
    ''' </summary>
    Public Shared Function ProgramFolder() As String
        Dim strExe As String = Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar)
        Return Path.GetDirectoryName(strExe)
    End Function

    ''' <summary>
    ''' The recording to analyse: the one named on the command line, as the study list passes it,
    ''' or else (the analysis menu passes none) the newest one of strFolder, "" when there is none.
    ''' </summary>
    Public Shared Function RecordingArgument(ByVal args() As String, ByVal strFolder As String, ByVal strPattern As String) As String
        If args.Length > 0 Then Return args(0)
        Dim dir As New DirectoryInfo(InProgramFolder(strFolder))
        If Not dir.Exists Then Return ""
        Dim fNewest As FileInfo = dir.GetFiles(strPattern).OrderByDescending(Function(f) f.LastWriteTimeUtc).FirstOrDefault()
        Return If(fNewest Is Nothing, "", strFolder & "\" & fNewest.Name)
    End Function

    Public Shared Function InProgramFolder(ByVal strRelative As String) As String
        Return Path.Combine(ProgramFolder(), strRelative.Replace("\"c, Path.DirectorySeparatorChar).TrimStart(Path.DirectorySeparatorChar))
    End Function

    ''' <summary>
    ''' Writes strName &amp; "2.txt" (a value a line) and then strName &amp; "1.txt": "\" and the file
    ''' name of the recording, patient, study, and the text after a two-character tag.
    ''' frmMain.ReadDatafileFromCfg finds the study by the file name and keeps the text as the
    ''' diagnosis; the second file is read only when the first is there, so it is written last.
    ''' </summary>
    Public Sub WriteResults(ByVal strFolder As String, ByVal strName As String, ByVal strRecording As String, ByVal strValues() As String, ByVal strText As String)
        Directory.CreateDirectory(strFolder)
        Dim strFirst As String = Path.Combine(strFolder, strName & "1.txt")
        File.Delete(strFirst)
        File.WriteAllLines(Path.Combine(strFolder, strName & "2.txt"), strValues)
        Dim strTemp As String = strFirst & ".tmp"
        File.WriteAllText(strTemp, "\" & Path.GetFileName(strRecording.Replace("\"c, Path.DirectorySeparatorChar)) & vbCrLf & PatientID & vbCrLf & StudyID & vbCrLf & "# " & strText)
        File.Move(strTemp, strFirst)
    End Sub
End Class
