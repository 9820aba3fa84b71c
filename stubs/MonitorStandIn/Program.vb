' MonitorStandIn: a stand-in for the mesh monitor device (the W2MM box on the serial line), for
' running and testing the program here, where the box can't be had. Not part of the program.
' It speaks the monitor's serial frames on one side of a pty pair that
' stubs/monitor-line.sh makes with socat; the program opens the other side as a serial port.
'
' Usage: mono MonitorStandIn.exe --port PTY [--period SECONDS]
'   --port    the pty (or its link) to open; env MONITOR_PORT
'   --period  seconds between rounds of 0xD0 status from the live nodes; env MONITOR_CHIRP_PERIOD,
'             default 3
' Every frame received and answered is logged to stderr in hex (a chirp round as one line).
'
' Its world: a home network (magic 2A 17 C3) with six live nodes and one it keeps absent, and a
' foreign network (magic 6B 91 0E) with three nodes, heard during a search. It starts in no
' network (">M" then gives 0xD5 with its own SID, magic 00 00 00 and an empty map); a learn-in
' joins the home network, a join (">x") takes the network sent.
Option Strict Off
Option Explicit On

Imports System.Collections.Concurrent
Imports System.IO
Imports System.Text
Imports System.Threading

Module Program

    Class Node
        Public Sid As Integer, Model As Integer, Pr As Byte, Id As Integer, Rssi As Byte
        Public Fw As Byte, Crit As Byte, RadioFaults As Byte, RmBattery As Byte
        Public FS As Integer, BV As Integer, BVWL As Integer, Events As Byte, Flags As Byte
        Public Absent As Boolean
        Function IdBytes() As Byte()
            Return {CByte(Id And &HFF), CByte((Id >> 8) And &HFF), CByte((Id >> 16) And &HFF)}
        End Function
    End Class

    Class Net
        Public Name As String, Magic As Byte(), Nodes As New List(Of Node)
        Function NodeMap() As ULong
            Dim m As ULong = 0
            For Each n In Nodes : m = m Or Bit(n.Sid) : Next
            Return m
        End Function
    End Class

    ' --- the world -------------------------------------------------------------------------
    Dim Home As New Net With {.Name = "home", .Magic = {&H2A, &H17, &HC3}}
    Dim Foreign As New Net With {.Name = "foreign", .Magic = {&H6B, &H91, &HE}}
    ReadOnly MyId As Byte() = {&H1, &H32, &H4D}      ' the monitor's own device ID, 0x4D3201
    Const MyPr As Byte = &HC9, MyMd0 As Byte = &HD2, MyMd1 As Byte = &H4   ' priority 201, model 1234
    Dim OwnSid As Integer = 2

    ' --- the monitor's state ----------------------------------------------------------------
    Dim Cur As Net = Nothing          ' the network it belongs to; Nothing before a learn-in
    Dim MeshMap As ULong = 0
    Dim ChirpPeriod As Double = 3
    Dim NextChirp As DateTime = DateTime.MaxValue
    Dim QuietUntil As DateTime = DateTime.MinValue
    Dim SearchRun As Integer = 0
    Dim RxFrames, TxFrames, DroppedBytes, ChirpsSent As Integer
    ReadOnly Started As DateTime = DateTime.Now

    ' --- the line ---------------------------------------------------------------------------
    Dim Reader, Writer As FileStream
    ReadOnly Inbox As New BlockingCollection(Of Byte())
    ReadOnly Buf As New List(Of Byte)
    Dim LastRx As DateTime = DateTime.Now
    ReadOnly Dropped As New List(Of Byte)
    ReadOnly Pending As New List(Of KeyValuePair(Of DateTime, Action))

    Function Bit(sid As Integer) As ULong
        Return 1UL << sid
    End Function

    Function Add(net As Net, sid As Integer, model As Integer, pr As Byte, id As Integer, rssi As Byte, fw As Byte) As Node
        Dim n As New Node With {.Sid = sid, .Model = model, .Pr = pr, .Id = id, .Rssi = rssi, .Fw = fw,
            .RmBattery = &HA8, .BV = 2950, .BVWL = 2890, .Flags = &H4}
        net.Nodes.Add(n)
        Return n
    End Function

    Sub BuildWorld()
        ' Models: WST-632 2285, WST-630 785, WHT-630 1041, W2-CO-10X 888, WSM-1 743, W2-SVP-630 1219.
        ' Priorities as get_priority_model reads them (WST-632 has none of its own: 129, smoke).
        Add(Home, 5, 2285, 129, &HA1B2C, 182, &H21).Flags = &H44                ' on base, buzzer fault
        With Add(Home, 9, 785, 129, &H332211, 150, &H1F)                         ' ID 11 22 33 = the Z-Wave ID
            .FS = &H8 : .Events = 1 : .Flags = &H0 : .BV = 2870 : .BVWL = 2800    ' fault status, events, off base
        End With
        Add(Home, 17, 1041, 130, &HB3D4E, 124, &HCF).BV = 3000                   ' firmware the RM check rejects
        With Add(Home, 26, 888, 65, &HC5F60, 96, &H22)
            .Crit = &H2 : .RadioFaults = 3                                       ' critical fault, radio faults
        End With
        Add(Home, 38, 743, 134, &HD7182, 68, &H20).BV = 3010
        Add(Home, 51, 1219, 255, &HE93A4, 40, &H23).RmBattery = &H9E
        Add(Home, 44, 785, 129, &HFA5B6, 0, &H20).Absent = True                 ' in the map, never heard
        Add(Foreign, 3, 785, 129, &H1A0001, 160, &H20)
        Add(Foreign, 12, 888, 65, &H1A0002, 110, &H21)
        Add(Foreign, 20, 1041, 130, &H1A0003, 75, &H1F)
    End Sub

    ' A node that answers: in the current network, in the mesh map, not kept absent.
    Function Live(sid As Integer) As Node
        If Cur Is Nothing OrElse sid < 0 OrElse sid > 63 OrElse (MeshMap And Bit(sid)) = 0 Then Return Nothing
        Return Cur.Nodes.FirstOrDefault(Function(n) n.Sid = sid AndAlso Not n.Absent)
    End Function

    Function ById(f As Byte(), at As Integer) As Node
        If Cur Is Nothing Then Return Nothing
        Dim id = f(at) Or (CInt(f(at + 1)) << 8) Or (CInt(f(at + 2)) << 16)
        Return Cur.Nodes.FirstOrDefault(Function(n) n.Id = id)
    End Function

    Function MapBytes(m As ULong) As Byte()
        Return Enumerable.Range(0, 8).Select(Function(i) CByte((m >> (8 * i)) And &HFFUL)).ToArray()
    End Function

    Function ToMap(f As Byte(), at As Integer) As ULong
        Dim m As ULong = 0
        For i = 0 To 7 : m = m Or (CULng(f(at + i)) << (8 * i)) : Next
        Return m
    End Function

    Function Cat(ParamArray parts As Object()) As Byte()
        Dim l As New List(Of Byte)
        For Each p In parts
            If TypeOf p Is Byte() Then l.AddRange(DirectCast(p, Byte())) Else l.Add(CByte(p))
        Next
        Return l.ToArray()
    End Function

    ' --- replies ----------------------------------------------------------------------------
    Function D5() As Byte()
        If Cur Is Nothing Then Return Cat(&HD5, OwnSid, New Byte() {0, 0, 0}, MapBytes(0))
        Return Cat(&HD5, OwnSid, Cur.Magic, MapBytes(MeshMap))
    End Function
    Function DA(n As Node) As Byte()
        Return Cat(&HDA, n.Sid, n.IdBytes(), n.Pr, n.Model And &HFF, n.Model >> 8)
    End Function
    Function D9(n As Node) As Byte()
        Return Cat(&HD9, n.Sid, n.Fw, n.Crit, n.RadioFaults, n.RmBattery)
    End Function
    Function F72(n As Node) As Byte()
        Return Cat(&H72, n.Sid, n.FS And &HFF, (n.FS >> 8) And &HFF)
    End Function
    Function E4(sid As Integer) As Byte()
        Return Cat(&HE4, sid, MapBytes(MeshMap))
    End Function

    ' A command for a remote node: 0xA0 delivery, then (a little later) its reply.
    Sub Deliver(sid As Integer, n As Node, reply As Func(Of Node, Byte()))
        If n Is Nothing OrElse Live(n.Sid) Is Nothing Then
            Send(Cat(&HA0, sid, 0))
        Else
            Send(Cat(&HA0, sid, 1))
            After(150, Sub() Send(reply(n)))
        End If
    End Sub

    Sub Join(net As Net, map As ULong)
        Cur = net
        ' keep its own SID unless a node of that network has it
        If net.Nodes.Any(Function(n) n.Sid = OwnSid) Then
            OwnSid = Enumerable.Range(0, 64).First(Function(s) (map And Bit(s)) = 0 AndAlso Not net.Nodes.Any(Function(n) n.Sid = s))
        End If
        MeshMap = map Or Bit(OwnSid)
        Log($"joined the {net.Name} network, SID {OwnSid}, map {MeshMap:X16}")
        Send(D5())
        NextChirp = DateTime.Now.AddSeconds(ChirpPeriod)
    End Sub

    Sub Handle(f As Byte())
        RxFrames += 1
        Dim text = If(f(0) = &H3E, $"  ""{Encoding.ASCII.GetString(f.Where(Function(b) b >= 32 And b < 127).ToArray())}""", "")
        Log("RX " & Hex(f) & text)
        Select Case f(0)
            Case &HE6
                Send(Cat(&HE7, MyId, MyPr, MyMd0, MyMd1))
                QuietUntil = DateTime.Now.AddMilliseconds(400)   ' keep chirps out of the detect window
            Case &HE2
                Send(Cat(&HE3, RxFrames And &HFF, RxFrames >> 8 And &HFF, TxFrames And &HFF, TxFrames >> 8 And &HFF,
                         DroppedBytes And &HFF, DroppedBytes >> 8 And &HFF))
            Case &HE8
                Dim up = CInt((DateTime.Now - Started).TotalSeconds)
                Send(Cat(&HE9, f(1), ChirpsSent And &HFF, ChirpsSent >> 8 And &HFF, up And &HFF, up >> 8 And &HFF,
                         If(Cur Is Nothing, 0, Cur.Nodes.Where(Function(n) Live(n.Sid) IsNot Nothing).Count())))
            Case &HD3
                Select Case f(1)
                    Case &H3      ' local SID map
                        Send(E4(OwnSid))
                    Case &H4      ' SID map update: remove node, missing-node check, re-organise
                        If Cur Is Nothing Then
                            Send(Cat(&HD7, 0, MapBytes(0)))
                        Else
                            Dim sent = ToMap(f, 2) And Not Bit(OwnSid)
                            Dim missing As ULong = 0
                            For s = 0 To 63
                                If (sent And Bit(s)) <> 0 AndAlso Live(s) Is Nothing Then missing = missing Or Bit(s)
                            Next
                            MeshMap = sent Or Bit(OwnSid)
                            After(300, Sub() Send(Cat(&HD7, 1, MapBytes(missing))))
                        End If
                    Case &H6      ' ID information
                        Deliver(f(2), Live(f(2)), AddressOf DA)
                    Case &H12
                        If f(2) = &H1 Then After(1000, Sub() Join(Home, Home.NodeMap()))   ' learn in
                        ' 0x65 (reset): nothing
                End Select
            Case &H72 : Request(f, AddressOf F72)
            Case &HC5 : Request(f, Function(n) Cat(&HC5, n.Sid, If(n.Events <> 0, 1, 0)))
            Case &HC7 : Request(f, Function(n) Cat(&HC7, n.Sid, n.BV And &HFF, n.BV >> 8, n.BVWL And &HFF, n.BVWL >> 8))
            Case &HC1 : Request(f, Function(n) Cat(&HC1, n.Sid, n.Flags))
            Case &H70, &H50, &H51, &H71, &H73    ' simulated events, by device ID
                Dim n = ById(f, 1)
                If n Is Nothing OrElse Live(n.Sid) Is Nothing Then Log("  no live node with that ID") : Return
                If f(0) = &H71 Then n.Flags = f(6)
                If f(0) = &H73 Then n.FS = f(6) Or (CInt(f(7)) << 8) : Return   ' kept for 0x72, no answer
                Dim ev = If(f(0) = &H71, Cat(&H71, n.Sid, n.Flags), Cat(f(0), n.Sid))
                After(200, Sub() Send(ev))
            Case &H3E
                HandleAscii(f)
        End Select
    End Sub

    ' 0x72 / 0xC5 / 0xC7 / 0xC1 addressed by the node's three ID bytes.
    Sub Request(f As Byte(), reply As Func(Of Node, Byte()))
        Dim n = ById(f, 1)
        If n Is Nothing Then Log("  no node with that ID in this network") : Return
        Deliver(n.Sid, n, reply)
    End Sub

    Sub HandleAscii(f As Byte())
        Dim c = ChrW(f(1))
        Dim sid = If("SNDT".Contains(c), Convert.ToInt32(Encoding.ASCII.GetString(f, 3, 2), 16), -1)
        Select Case c
            Case "M"c : Send(D5())
            Case "S"c : Deliver(sid, Live(sid), AddressOf D9)
            Case "N"c
                If Cur IsNot Nothing AndAlso sid = OwnSid Then
                    Send(Cat(&HA0, sid, 1)) : Send(E4(sid))
                Else
                    Deliver(sid, Live(sid), Function(n) E4(n.Sid))
                End If
            Case "D"c
                Dim n = Live(sid)
                If n Is Nothing Then
                    Send(Cat(&HA0, sid, 0))
                Else
                    After(150, Sub()
                                   Send(DA(n)) : Send(D9(n)) : Send(F72(n))
                               End Sub)
                End If
            Case "T"c
                Dim n = Live(sid)
                If n Is Nothing Then Send(Cat(&HA0, sid, 0)) Else After(300, Sub() Send(Cat(&H70, n.Sid)))
            Case "x"c      ' join: target SID, M0 M1 M2, map x8
                Dim magic = f.Skip(3).Take(3).ToArray()
                Dim map = ToMap(f, 6)
                Dim net = {Home, Foreign}.FirstOrDefault(Function(w) w.Magic.SequenceEqual(magic))
                If net Is Nothing Then net = New Net With {.Name = "unknown", .Magic = magic}
                After(1000, Sub() Join(net, map))
            Case "z"c      ' search: report the networks heard, each several times
                SearchRun += 1
                Dim run = SearchRun
                Dim nets As New List(Of Net) From {Home, Foreign}
                If Cur IsNot Nothing AndAlso Not nets.Contains(Cur) Then nets.Insert(0, Cur)
                For r = 0 To 4
                    For k = 0 To nets.Count - 1
                        Dim w = nets(k)
                        After(300 + r * 1500 + k * 600, Sub()
                                                            If run <> SearchRun Then Return
                                                            Send(Cat(&H7A, w.Magic, MapBytes(If(w Is Cur, MeshMap, w.NodeMap()))))
                                                        End Sub)
                    Next
                Next
            Case Else      ' L, R, v, y: nothing to answer
        End Select
    End Sub

    ' --- framing ----------------------------------------------------------------------------
    ' Length of the whole frame at the start of Buf; 0 when more bytes are needed; -1 when the
    ' first byte starts no frame the program sends.
    Function FrameLength() As Integer
        Dim have = Buf.Count
        Select Case Buf(0)
            Case &HE6, &HE2, &HD1 : Return 1
            Case &HE8 : Return NeedOf(2)
            Case &H51 : Return NeedOf(5)
            Case &H50, &H60, &H61 : Return NeedOf(6)
            Case &H72, &HC5, &HC7, &H71 : Return NeedOf(7)
            Case &HC1, &H70, &H73 : Return NeedOf(8)
            Case &H63 : Return NeedOf(9)
            Case &HD3
                If have < 2 Then Return 0
                Select Case Buf(1)
                    Case &H3 : Return 2
                    Case &H4 : Return NeedOf(10)
                    Case &H6 : Return NeedOf(4)
                    Case &H12 : Return NeedOf(3)
                End Select
                Return -1
            Case &H3E
                If have < 2 Then Return 0
                Select Case ChrW(Buf(1))
                    Case "M"c, "L"c, "R"c, "v"c, "z"c : Return 2
                    Case "x"c : Return NeedOf(14)
                    Case "y"c : Return NeedOf(4)
                    Case "S"c, "N"c, "D"c, "T"c
                        For i = 2 To 4
                            If have <= i Then Return 0
                            If i = 2 AndAlso Buf(i) <> 32 Then Return -1
                            If i > 2 AndAlso Not Uri.IsHexDigit(ChrW(Buf(i))) Then Return -1
                        Next
                        If Buf(1) <> AscW("T"c) Then Return 5
                        ' ">T xx" may be followed by ", n" (a running count): take it when it comes.
                        Dim p = 5
                        Dim waitMore = (DateTime.Now - LastRx).TotalMilliseconds < 100
                        If have = p Then Return If(waitMore, 0, p)
                        If Buf(p) <> AscW(","c) Then Return p
                        p += 1
                        While p < have AndAlso (Buf(p) = 32 OrElse Char.IsDigit(ChrW(Buf(p))))
                            p += 1
                        End While
                        Return If(p = have AndAlso waitMore, 0, p)
                End Select
                Return -1
        End Select
        Return -1
    End Function

    Function NeedOf(n As Integer) As Integer
        Return If(Buf.Count >= n, n, 0)
    End Function

    Sub ParseAll()
        While Buf.Count > 0
            Dim n = FrameLength()
            ' a partial frame that stays incomplete for a second is dropped byte by byte
            If n = 0 AndAlso (DateTime.Now - LastRx).TotalMilliseconds > 1000 Then n = -1
            If n = 0 Then Exit While
            If n < 0 Then
                Dropped.Add(Buf(0)) : DroppedBytes += 1 : Buf.RemoveAt(0)
                Continue While
            End If
            FlushDropped()
            Dim f = Buf.GetRange(0, n).ToArray()
            Buf.RemoveRange(0, n)
            Try
                Handle(f)
            Catch ex As Exception
                Log("error handling that frame: " & ex.ToString())
            End Try
        End While
        If Buf.Count = 0 Then FlushDropped()
    End Sub

    Sub FlushDropped()
        If Dropped.Count = 0 Then Return
        Log("dropped unknown bytes: " & Hex(Dropped.ToArray()))
        Dropped.Clear()
    End Sub

    ' --- output, timing, log ----------------------------------------------------------------
    Sub Send(f As Byte(), Optional quiet As Boolean = False)
        Writer.Write(f, 0, f.Length)
        Writer.Flush()
        TxFrames += 1
        If Not quiet Then Log("TX " & Hex(f))
    End Sub

    Sub After(ms As Integer, a As Action)
        Pending.Add(New KeyValuePair(Of DateTime, Action)(DateTime.Now.AddMilliseconds(ms), a))
    End Sub

    Sub RunDue()
        Dim now = DateTime.Now
        For Each p In Pending.Where(Function(x) x.Key <= now).OrderBy(Function(x) x.Key).ToList()
            Pending.Remove(p)
            p.Value.Invoke()
        Next
        If Cur IsNot Nothing AndAlso now >= NextChirp AndAlso now >= QuietUntil Then
            Dim sids As New List(Of Integer)
            For Each n In Cur.Nodes.Where(Function(x) Live(x.Sid) IsNot Nothing)
                Send(Cat(&HD0, n.Sid, n.Rssi, n.Pr), True)
                sids.Add(n.Sid)
            Next
            ChirpsSent += sids.Count
            Log("TX D0 status from SIDs " & String.Join(",", sids))
            NextChirp = now.AddSeconds(ChirpPeriod)
        End If
    End Sub

    Function Hex(b As Byte()) As String
        Return String.Join(" ", b.Select(Function(x) x.ToString("X2")))
    End Function

    Sub Log(s As String)
        Console.Error.WriteLine(DateTime.Now.ToString("HH:mm:ss.fff") & " " & s)
    End Sub

    Function Main(args As String()) As Integer
        Dim port = Environment.GetEnvironmentVariable("MONITOR_PORT")
        Dim period = Environment.GetEnvironmentVariable("MONITOR_CHIRP_PERIOD")
        For i = 0 To args.Length - 2
            If args(i) = "--port" Then port = args(i + 1)
            If args(i) = "--period" Then period = args(i + 1)
        Next
        If String.IsNullOrEmpty(port) Then
            Console.Error.WriteLine("usage: mono MonitorStandIn.exe --port PTY [--period SECONDS]")
            Return 2
        End If
        If Not String.IsNullOrEmpty(period) Then ChirpPeriod = Double.Parse(period, Globalization.CultureInfo.InvariantCulture)
        BuildWorld()
        Reader = New FileStream(port, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        Writer = New FileStream(port, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Dim t As New Thread(Sub()
                                Dim b(4095) As Byte
                                Try
                                    Do
                                        Dim n = Reader.Read(b, 0, b.Length)
                                        If n <= 0 Then Exit Do
                                        Inbox.Add(b.Take(n).ToArray())
                                    Loop
                                Catch ex As Exception
                                    Log("read failed: " & ex.Message)
                                End Try
                                Inbox.CompleteAdding()
                            End Sub) With {.IsBackground = True}
        t.Start()
        Log($"mesh monitor stand-in on {port}, SID {OwnSid}, in no network until a learn-in; chirp period {ChirpPeriod} s")
        Do
            Dim chunk As Byte() = Nothing
            If Inbox.TryTake(chunk, 20) Then
                Buf.AddRange(chunk)
                LastRx = DateTime.Now
            ElseIf Inbox.IsCompleted Then
                Log("line closed")
                Return 1
            End If
            ParseAll()
            RunDue()
        Loop
    End Function

End Module
