' Stand-in for ANOM.exe, the outside analyser of anorectal recordings, which the program starts as
' "ANOM.exe anofiles\<recording>" (or biofiles\ for a biofeedback recording) from
' frmMain.AnalysisPatientData, or bare from the menu 肛直肠动力分析, when it takes the newest recording
' of anofiles. It reads the recording and writes anofiles\SolmenoANOMResult1.txt and 2.txt beside
' itself, in the 17-line layout frmMain.readDataFile reads into ANOLoadingData, with figures computed
' from the pressures (resting pressure, squeeze increase and duration, RAIR, strain, sensation
' volumes) and a diagnosis line of the main ones: the anal pressure is the highest of the channels
' marked as sphincter (else channel 1), the rectal one the first unmarked channel;
' squeeze (221), strain (222) and balloon volumes (300+v, 600+v, 1000+v …) open windows of 10 s.
Imports System.IO

Module ANOM

    Function Main(ByVal args() As String) As Integer
        Dim strRecording As String = Recording.RecordingArgument(args, "anofiles", "*.ano")
        If strRecording = "" Then
            Console.Error.WriteLine("用法：ANOM.exe anofiles\<记录文件>")
            Return 1
        End If
        Dim rec As New Recording(Recording.InProgramFolder(strRecording))
        Dim iAnal() As Integer = Enumerable.Range(0, rec.Channels).Where(Function(j) rec.Sphincter(j)).ToArray()
        If iAnal.Length = 0 Then iAnal = {0}
        Dim iRectum As Integer = Enumerable.Range(0, rec.Channels).Where(Function(j) Not iAnal.Contains(j)).DefaultIfEmpty(rec.Channels - 1).First()
        Dim sAnal() As Single = rec.Rows.Select(Function(row) iAnal.Max(Function(j) row(j))).ToArray()
        Dim sRectum() As Single = rec.Channel(iRectum)
        Dim lstSqueeze As List(Of Integer) = rec.Marks(221, 221)
        Dim lstStrain As List(Of Integer) = rec.Marks(222, 222)

        Dim bManoeuvre(rec.Rows.Count - 1) As Boolean
        For Each iMark In lstSqueeze.Concat(lstStrain)
            For i As Integer = iMark To Math.Min(rec.Rows.Count - 1, iMark + rec.Rate * 10 - 1) : bManoeuvre(i) = True : Next
        Next
        Dim sRest As Single = Recording.Median(sAnal.Where(Function(x, i) Not bManoeuvre(i)))

        ' The strongest squeeze; without squeeze marks the whole recording.
        Dim lstWindows As List(Of Single()) = lstSqueeze.Select(Function(m) rec.Window(sAnal, m, 10)).ToList()
        If lstWindows.Count = 0 Then lstWindows.Add(sAnal)
        Dim wSqueeze() As Single = lstWindows.OrderByDescending(Function(w) w.Max()).First()
        Dim sIncrease As Single = wSqueeze.Max() - sRest
        Dim sDuration As Single = CSng(wSqueeze.Count(Function(x) x - sRest >= sIncrease / 2) / rec.Rate)

        ' Each strain: the rectal rise, and whether the anal pressure rose, stayed or fell by 10 %.
        Dim sRectBase As Single = Recording.Median(sRectum)
        Dim sPush As List(Of Single) = lstStrain.Select(Function(m) rec.Window(sRectum, m, 10).Max() - sRectBase).ToList()
        Dim sAnalPush As List(Of Single) = lstStrain.Select(Function(m) rec.Window(sAnal, m, 10).Average()).ToList()
        Dim iUp As Integer = sAnalPush.Where(Function(x) x > sRest * 1.1).Count()
        Dim iDown As Integer = sAnalPush.Where(Function(x) x < sRest * 0.9).Count()
        Dim Share = Function(k As Integer) If(lstStrain.Count = 0, "", Recording.Fmt(100.0 * k / lstStrain.Count))

        ' Balloon volumes: the smallest one after which the anal pressure fell by a fifth (RAIR).
        Dim lstRair As List(Of Integer) = rec.Marks(300, 899).Where(Function(m) rec.Window(sAnal, m, 10).Min() <= sRest * 0.8).Select(Function(m) rec.Events(m) Mod 300).ToList()
        Dim Volume = Function(iFrom As Integer, iTo As Integer) rec.Marks(iFrom, iTo).Select(Function(m) (rec.Events(m) - iFrom).ToString()).DefaultIfEmpty("").First()
        Dim lstPhasic As List(Of Integer) = rec.Marks(300, 599).Select(Function(m) rec.Events(m) - 300).ToList()

        Dim v As New List(Of String)
        v.Add("")
        v.Add(If(rec.SphincterLength > 0, Recording.Fmt(rec.SphincterLength), ""))
        v.Add(Recording.Fmt(sRest))
        v.Add(Recording.Fmt(sIncrease))
        v.Add(Recording.Fmt(sDuration))
        v.Add(If(lstRair.Count = 0, "", lstRair.Min().ToString()))
        v.Add(Recording.Fmt(sPush, Function(s) s.Max()))
        v.Add(Share(iUp))
        v.Add(Share(lstStrain.Count - iUp - iDown))
        v.Add(Share(iDown))
        v.Add(If(lstStrain.Count = 0, "", If(iUp > 0, "有", "无")))
        v.Add(Volume(1000, 1299))
        v.Add(Volume(1300, 1599))
        v.Add(Volume(1600, 1899))
        v.Add(Volume(1900, 2199))
        v.Add(If(rec.Gender = 0, "男", "女"))
        v.Add(If(lstPhasic.Count = 0, "", lstPhasic.Min().ToString()))

        Dim strText As String = "肛管静息压 " & v(2) & " mmHg，缩肛压力增加 " & v(3) & " mmHg，持续 " & v(4) & " 秒。"
        rec.WriteResults(Recording.InProgramFolder("anofiles"), "SolmenoANOMResult", strRecording, v.ToArray(), strText)
        Console.WriteLine(strText)
        Return 0
    End Function

End Module
