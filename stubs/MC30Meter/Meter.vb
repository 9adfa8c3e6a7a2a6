' Stand-in for the MC-30 meter, a device that is not here. It opens its end of the serial line
' (a pty pair made by socat) and answers clsCommMC30's frames from what it holds. Each line of its
' standard input, "sensitivity bias", stores one measurement; each command received is printed.
' Usage: mono MC30Meter.exe PORT
Imports System.IO.Ports
Imports System.Text

Module Meter
    Const STX As Byte = 2
    Const ETX As Byte = 3
    ReadOnly KEYS() As String = {"", "Enter", "Charge", "Preamp", "Menu"}

    ReadOnly _lock As New Object
    Dim _port As SerialPort
    ReadOnly _records As New List(Of Byte())
    Dim _sent As Integer
    Dim _clock As TimeSpan
    Dim _tani As Integer
    Dim _setup() As Byte = {0, 1, 0, 0, 1, 1, 1}
    Dim _unlock As Integer = -1
    Dim _pid() As Single = {1.0F, 0.1F, 0.0F}
    Dim _sv As UInt16 = 30000
    Dim _calb() As Single = {1.0F, 0.0F, 1.0F, 0.0F}
    Dim _vbat As UInt16 = 100
    Dim _log As Boolean
    Dim _restart As Boolean
    Dim _screen As String = "MC-30"
    Dim _last As String = ""

    Sub Main(args() As String)
        _port = New SerialPort(args(0), 38400)
        _port.Open()
        Console.WriteLine("meter on {0}", args(0))
        Start(AddressOf ReadInput)
        Start(AddressOf PidLog)
        Dim buf As New List(Of Byte)
        Dim rd(1023) As Byte
        Do
            Dim n As Integer = _port.Read(rd, 0, rd.Length)
            buf.AddRange(rd.Take(n))
            ' The same framing as clsCommMC30: a bad frame drops one byte and the next STX is sought.
            Do While buf.Count >= 6
                Dim size As Integer = buf(2) + buf(3) * 256
                Dim head As Boolean = buf(0) = STX AndAlso size < 522
                If head AndAlso buf.Count < size + 6 Then Exit Do
                If head AndAlso buf(size + 5) = ETX AndAlso
                    (buf.Skip(1).Take(size + 3).Sum(Function(b) CInt(b)) And &HFF) = buf(size + 4) Then
                    SyncLock _lock
                        Handle(buf(1), buf.Skip(4).Take(size).ToArray())
                    End SyncLock
                    buf.RemoveRange(0, size + 6)
                Else
                    buf.RemoveAt(0)
                End If
            Loop
        Loop
    End Sub

    Sub Start(work As Threading.ThreadStart)
        Dim th As New Threading.Thread(work)
        th.IsBackground = True
        th.Start()
    End Sub

    Sub Send(cmd As Byte, payload() As Byte)
        Dim f As New List(Of Byte) From {STX, cmd, CByte(payload.Length And &HFF), CByte(payload.Length >> 8)}
        f.AddRange(payload)
        f.Add(CByte(f.Skip(1).Sum(Function(b) CInt(b)) And &HFF))
        f.Add(ETX)
        SyncLock _lock
            _port.Write(f.ToArray(), 0, f.Count)
        End SyncLock
    End Sub

    Sub Handle(cmd As Byte, p() As Byte)
        Select Case cmd
            Case &H1
                If p(1) <> _unlock Then Console.WriteLine("poll: UnlockCui {0}", p(1))
                _unlock = p(1)
                If p(0) = 1 Then
                    If _sent < _records.Count Then
                        Console.WriteLine("data request: record {0} sent", _sent + 1)
                        Send(cmd, _records(_sent))
                        _sent += 1
                    Else
                        Send(cmd, {1})
                    End If
                ElseIf p(0) = 2 Then
                    Console.WriteLine("data request: measuring unit {0}", _tani)
                    Send(cmd, {2, CByte(48 + _tani)})
                ElseIf p(0) = 3 Then
                    Console.WriteLine("data request: setup {0}", String.Join(",", _setup))
                    Send(cmd, {CByte(3)}.Concat(_setup.Select(Function(b) CByte(48 + b))).ToArray())
                End If
            Case &H2
                _tani = p(0)
                Console.WriteLine("measuring unit: {0}", _tani)
                Send(cmd, {0})
            Case &H3
                _setup = p.Take(7).ToArray()
                Console.WriteLine("setup: type {0} a {1} v {2} link {3} mode {4} auto {5} bl {6}", _setup.Cast(Of Object).ToArray())
                Send(cmd, {0})
            Case &H5
                Dim dt As New DateTime(2000 + p(0), p(1), p(2), p(3), p(4), p(5))
                _clock = dt - Now
                Console.WriteLine("date and time: {0:yyyy/MM/dd HH:mm:ss}", dt)
                Send(cmd, {0})
            Case &H6
                _records.Clear()
                _sent = 0
                Console.WriteLine("memory clear")
                Send(cmd, {0})
            Case &H4
                Console.WriteLine("trim: {0}", If(p(0) = 1, "start", "end"))
                Show(If(p(0) = 1, "TRIM START", "TRIM END"), _last)
            Case &H10
                Console.WriteLine("key: {0} {1}", p(0), KEYS(p(0) Mod 5))
                Show("KEY " & KEYS(p(0) Mod 5), _last)
            Case &H11
                Console.WriteLine("lcd request")
                Send(cmd, Lcd())
            Case &H12
                Dim g() As Single = {BitConverter.ToSingle(p, 0), BitConverter.ToSingle(p, 4), BitConverter.ToSingle(p, 8)}
                If g.Any(Function(v) v <> 0) Then
                    _pid = g
                    _restart = True
                End If
                Console.WriteLine("pid: {0} P {1} I {2} D {3}", If(g.Any(Function(v) v <> 0), "set", "read"), _pid(0), _pid(1), _pid(2))
                Send(cmd, _pid.SelectMany(Function(v) BitConverter.GetBytes(v)).ToArray())
            Case &H13
                _log = p(0) = 1
                _restart = _log
                Console.WriteLine("pid log: {0}", If(_log, "on", "off"))
            Case &H14
                If (p(0) And 1) <> 0 Then _sv = BitConverter.ToUInt16(p, 1)
                For i As Integer = 0 To 3
                    If (p(0) And (2 << (i \ 2))) <> 0 Then _calb(i) = BitConverter.ToSingle(p, 3 + i * 4)
                Next
                If (p(0) And 8) <> 0 Then _vbat = BitConverter.ToUInt16(p, 19)
                Console.WriteLine("calibration: mask {0} sv {1} preamp {2} {3} charge {4} {5} vbat {6}", p(0), _sv, _calb(0), _calb(1), _calb(2), _calb(3), _vbat)
                Send(cmd, BitConverter.GetBytes(_sv).Concat(_calb.SelectMany(Function(v) BitConverter.GetBytes(v))).Concat(BitConverter.GetBytes(_vbat)).ToArray())
        End Select
    End Sub

    Sub ReadInput()
        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing
            Dim f() As String = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            Dim bias As Double
            If f.Length > 0 Then
                SyncLock _lock
                    Dim b As String = If(f.Length > 1 AndAlso Double.TryParse(f(1), bias), CInt(bias * 100).ToString("0000"), "----")
                    Dim rec As String = Left(f(0), 8).PadLeft(8) & If(_tani = 0, "0", "1") & " " & If(_setup(0) = 0, "0", "1") &
                        Space(7) & b & (Now + _clock).ToString("yyMMddHHmmss")
                    _records.Add({CByte(1)}.Concat(Encoding.ASCII.GetBytes(rec)).ToArray())
                    Console.WriteLine("stored record {0}: {1}", _records.Count, rec)
                    Show(_screen, f(0) & If(_setup(0) = 0, " " & b, ""))
                End SyncLock
            End If
            line = Console.ReadLine()
        Loop
    End Sub

    ''' <summary>Changes the screen and sends it unasked.</summary>
    Sub Show(top As String, bottom As String)
        _screen = top
        _last = bottom
        Send(&H11, Lcd())
    End Sub

    ''' <summary>The 122x32 screen as 4 pages of 122 column bytes, least significant bit on top.</summary>
    Function Lcd() As Byte()
        Dim pages(4 * 122 - 1) As Byte
        Using bm As New Bitmap(122, 32), g As Graphics = Graphics.FromImage(bm)
            g.Clear(Color.Black)
            g.TextRenderingHint = Text.TextRenderingHint.SingleBitPerPixelGridFit
            Using ft As New Font(FontFamily.GenericSansSerif, 11, GraphicsUnit.Pixel)
                g.DrawString(_screen, ft, Brushes.White, 1, 1)
                g.DrawString(_last, ft, Brushes.White, 1, 17)
            End Using
            For y As Integer = 0 To 31
                For x As Integer = 0 To 121
                    If bm.GetPixel(x, y).G > 127 Then pages(x + (y \ 8) * 122) = pages(x + (y \ 8) * 122) Or CByte(1 << (y Mod 8))
                Next
            Next
        End Using
        Return pages
    End Function

    ''' <summary>
    ''' While the log is on, a PID loop steers toward the calibration SV with the stored gains. It
    ''' starts again from rest when the log is switched on, the gains change, and every 4 s.
    ''' </summary>
    Sub PidLog()
        Dim x, integ, prev As Double
        Dim frames As Integer
        Do
            Threading.Thread.Sleep(250)
            If Not _log Then Continue Do
            Dim recs As New List(Of Byte)
            SyncLock _lock
                frames += 1
                If _restart OrElse frames Mod 16 = 0 Then
                    x = 0
                    integ = 0
                    prev = 0
                    _restart = False
                End If
                For i As Integer = 1 To 50
                    Dim e As Double = (_sv - x) / 65535
                    integ += e
                    Dim mv As Double = Math.Max(0, Math.Min(&HFFF, (_pid(0) * e + _pid(1) * integ + _pid(2) * (e - prev)) * &HFFF))
                    prev = e
                    x += (mv / &HFFF * 65535 - x) * 0.05
                    recs.AddRange(BitConverter.GetBytes(CUShort(x)))
                    recs.AddRange(BitConverter.GetBytes(CUShort(mv)))
                    recs.AddRange(BitConverter.GetBytes(_sv))
                Next
                Send(&H13, recs.ToArray())
            End SyncLock
        Loop
    End Sub
End Module
