' Stand-in for ESOM.exe, the outside analyser of oesophageal recordings, which the program starts
' as "ESOM.exe esofiles\<recording>" (frmMain.AnalysisPatientData), or bare from the menu 食管动力分析,
' when it takes the newest recording. It reads the recording and writes esofiles\SolmenoESOResult1.txt
' and 2.txt beside itself, in the layout frmMain.readDataFile reads into ESOLoadingData, with figures
' computed from the pressures (LES and UES position and resting pressures, LES relaxation,
' contraction amplitude and width, propagation and its speed) and a diagnosis line of the main ones:
' the channels in the order of their sensor positions are UES (first), middle body, lower body and
' LES (last); each wet swallow (mark 201) opens a window of 10 s. A field it can't tell from the
' recording (是否测定) stays empty.
Imports System.IO

Module ESOM

    Function Main(ByVal args() As String) As Integer
        Dim strRecording As String = Recording.RecordingArgument(args, "esofiles", "*.eso")
        If strRecording = "" Then
            Console.Error.WriteLine("用法：ESOM.exe esofiles\<记录文件>")
            Return 1
        End If
        Dim rec As New Recording(Recording.InProgramFolder(strRecording))
        Dim n As Integer = rec.Channels
        Dim iOrder() As Integer = Enumerable.Range(0, n).OrderBy(Function(j) rec.Location(j)).ThenBy(Function(j) j).ToArray()
        Dim iUES As Integer = iOrder(0), iLES As Integer = iOrder(n - 1)
        Dim iL As Integer = iOrder(Math.Max(0, n - 2)), iM As Integer = iOrder((n - 1) \ 2)
        Dim iAboveM As Integer = iOrder(Math.Max(0, (n - 1) \ 2 - 1))
        Dim lstWet As List(Of Integer) = rec.Marks(201, 201)
        Dim lstDry As List(Of Integer) = rec.Marks(202, 202)

        ' Resting pressures: the samples outside every swallow window.
        Dim bSwallow(rec.Rows.Count - 1) As Boolean
        For Each iMark In rec.Marks(201, 203)
            For i As Integer = iMark To Math.Min(rec.Rows.Count - 1, iMark + rec.Rate * 10 - 1) : bSwallow(i) = True : Next
        Next
        Dim Rest = Function(j As Integer) rec.Channel(j).Where(Function(x, i) Not bSwallow(i))
        Dim sLES() As Single = rec.Channel(iLES), sUES() As Single = rec.Channel(iUES)
        Dim sResidual As List(Of Single) = lstWet.Select(Function(m) rec.Window(sLES, m, 10).Min()).ToList()
        Dim lstUpper As List(Of Integer) = If(lstDry.Count > 0, lstDry, lstWet)

        Dim v As New List(Of String)
        v.Add(Recording.Fmt(rec.Location(iLES)))
        v.Add("")
        v.Add(Recording.Fmt(Rest(iLES), Function(s) s.Max()))
        v.Add(Recording.Fmt(Rest(iLES), Function(s) s.Min()))
        v.Add(Recording.Fmt(Rest(iLES), Function(s) s.Average()))
        v.Add("")
        v.Add(Recording.Fmt(sResidual, Function(s) s.Max()))
        v.Add(Recording.Fmt(sResidual, Function(s) s.Min()))
        v.Add(Recording.Fmt(sResidual, Function(s) s.Average()))
        v.Add("")
        v.AddRange(Contraction(rec, iL, lstWet))
        v.AddRange(Contraction(rec, iM, lstWet))
        Dim dSpeed As New List(Of Single)
        v.AddRange(Conduction(rec, iM, iL, lstWet, dSpeed))
        v.AddRange(Conduction(rec, iAboveM, iM, lstWet, New List(Of Single)))
        v.AddRange({"", "", "", ""})
        v.Add(Recording.Fmt(rec.Location(iUES)))
        v.Add("")
        v.Add(Recording.Fmt(Rest(iUES), Function(s) s.Max()))
        v.Add(Recording.Fmt(Rest(iUES), Function(s) s.Min()))
        v.Add(Recording.Fmt(Rest(iUES), Function(s) s.Average()))
        v.Add(Recording.Fmt(lstUpper.Select(Function(m) rec.Window(sUES, m, 10).Min()), Function(s) s.Average()))
        v.Add("")
        v.Add("")
        v.Add(Recording.Fmt(dSpeed, Function(s) s.Average()))

        Dim strText As String = "LES平均静息压 " & v(4) & " mmHg，湿咽 " & lstWet.Count & " 次，远段平均收缩幅度 " & v(10) & " mmHg，近段平均收缩幅度 " & v(18) & " mmHg。"
        rec.WriteResults(Recording.InProgramFolder("esofiles"), "SolmenoESOResult", strRecording, v.ToArray(), strText)
        Console.WriteLine(strText)
        Return 0
    End Function

    ''' <summary>
    ''' Amplitude over the channel's median in each swallow window: mean, max, min, mean width at
    ''' half amplitude (s), then the low threshold 30 mmHg and the count under it, the high
    ''' threshold 180 mmHg and the count over it.
    ''' </summary>
    Private Function Contraction(ByVal rec As Recording, ByVal j As Integer, ByVal lstMarks As List(Of Integer)) As String()
        Dim s() As Single = rec.Channel(j)
        Dim sBase As Single = Recording.Median(s)
        Dim sAmp As List(Of Single) = lstMarks.Select(Function(m) rec.Window(s, m, 10).Max() - sBase).ToList()
        Dim sWidth As List(Of Single) = lstMarks.Select(Function(m, k) CSng(rec.Window(s, m, 10).Count(Function(x) x - sBase >= sAmp(k) / 2) / rec.Rate)).ToList()
        Return {Recording.Fmt(sAmp, Function(a) a.Average()), Recording.Fmt(sAmp, Function(a) a.Max()), Recording.Fmt(sAmp, Function(a) a.Min()),
                Recording.Fmt(sWidth, Function(a) a.Average()), "30", sAmp.Where(Function(a) a < 30).Count().ToString(), "180", sAmp.Where(Function(a) a > 180).Count().ToString()}
    End Function

    ''' <summary>
    ''' Counts of swallows whose peak comes on the lower channel after (forward), with (synchronous)
    ''' or before (retrograde) the upper one, and of those with more than one peak on the lower
    ''' channel. The speed of each forward swallow (cm/s) goes to dSpeed.
    ''' </summary>
    Private Function Conduction(ByVal rec As Recording, ByVal iUpper As Integer, ByVal iLower As Integer, ByVal lstMarks As List(Of Integer), ByVal dSpeed As List(Of Single)) As String()
        Dim sUp() As Single = rec.Channel(iUpper), sLow() As Single = rec.Channel(iLower)
        Dim sBase As Single = Recording.Median(sLow)
        Dim iForward, iSync, iBack, iMulti As Integer
        For Each m In lstMarks
            Dim wUp() As Single = rec.Window(sUp, m, 10), wLow() As Single = rec.Window(sLow, m, 10)
            Dim iDelay As Integer = Array.IndexOf(wLow, wLow.Max()) - Array.IndexOf(wUp, wUp.Max())
            If iDelay > 0 Then
                iForward += 1
                If rec.Location(iLower) <> rec.Location(iUpper) Then dSpeed.Add(Math.Abs(rec.Location(iLower) - rec.Location(iUpper)) / (iDelay / rec.Rate))
            ElseIf iDelay = 0 Then
                iSync += 1
            Else
                iBack += 1
            End If
            Dim sHalf As Single = sBase + (wLow.Max() - sBase) / 2
            Dim iRuns As Integer = Enumerable.Range(0, wLow.Length).Count(Function(i) wLow(i) >= sHalf AndAlso (i = 0 OrElse wLow(i - 1) < sHalf))
            If iRuns > 1 Then iMulti += 1
        Next
        If iUpper = iLower Then Return {"", "", "", ""}
        Return {iForward.ToString(), iSync.ToString(), iBack.ToString(), iMulti.ToString()}
    End Function

End Module
