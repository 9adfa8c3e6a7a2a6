' Talks to a measuring device over a serial port, using one frame format both ways: STX, a command
' byte, a 16-bit payload length, the payload, a one-byte sum of the command, length and payload
' bytes, then ETX. The Req* methods write a frame, store its command in _waitRes and spin in
' WaitRes until _port_DataReceived clears it on a matching reply. _port_DataReceived collects
' incoming bytes in _buff, finds valid frames and hands each one by command to an OnRecv* parser.
' The parsers fill the public properties or raise OnData, OnLcd or OnPIDLog. _buff, _readed and
' _waitRes are shared between the receive thread and the calling thread.
Imports System.IO.Ports
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class clsCommMC30
    Inherits SerialPort
    ''' <summary>
    ''' Pixel size of the LCD image that OnRecvRemote rebuilds. A 1bpp row of 122 pixels needs 16
    ''' bytes, which is BMWBYTES.
    ''' </summary>
    Public Const BMW As Integer = 122
    Public Const BMH As Integer = 32

    ''' <summary>
    ''' One 6-byte record of a CMD_PIDLOG payload: three UInt16 values, read in field order by
    ''' OnRecvPIDLog.
    ''' </summary>
    Public Structure stPIDLog
        Dim ad As UInt16
        Dim mv As UInt16
        Dim meas As UInt16
    End Structure

    ''' <summary>
    ''' Display strings that OnRecvData builds from a measurement reply. bias and b_unit are empty
    ''' when the byte at frame offset 15 is not ASCII '0'.
    ''' </summary>
    Public Class stData
        Public sensivity As String
        Public s_unit As String
        Public bias As String
        Public b_unit As String
        Public datetime As String
    End Class


    Public Delegate Sub OnDataEventHandler(ByVal data As stData)
    Public Event OnData As OnDataEventHandler

    Public Delegate Sub OnLcdEventHandler(ByVal bm As Bitmap)
    Public Event OnLcd As OnLcdEventHandler

    Public Delegate Sub OnPIDLogEventHandler(ByVal logs() As stPIDLog)
    Public Event OnPIDLog As OnPIDLogEventHandler

    ''' <summary>
    ''' 16 bytes per row times 32 rows gives the 512-byte 1bpp image that is copied into _bm.
    ''' </summary>
    Private Const BMWBYTES As Integer = 16
    Private Const BMSIZE As Integer = 512

    Private Const STX As Byte = &H2
    Private Const ETX As Byte = &H3

    ''' <summary>
    ''' Command codes, written at frame byte 1. Replies carry the same code, and _port_DataReceived
    ''' uses it to dispatch and to release WaitRes.
    ''' </summary>
    Private Const CMD_DREQ As Byte = &H1
    Private Const CMD_FACT As Byte = &H2
    Private Const CMD_SETUP As Byte = &H3
    Private Const CMD_TRIM As Byte = &H4
    Private Const CMD_DATETIME As Byte = &H5
    Private Const CMD_MCLEAR As Byte = &H6
    Private Const CMD_SW As Byte = &H10
    Private Const CMD_LCD As Byte = &H11
    Private Const CMD_PID As Byte = &H12
    Private Const CMD_PIDLOG As Byte = &H13
    Private Const CMD_CALB As Byte = &H14

    ''' <summary>
    ''' Subtypes sent in the first payload byte of CMD_DREQ. The reply echoes the subtype, and
    ''' OnRecvData uses it to choose how to parse.
    ''' </summary>
    Private Const CMD_DREQ_MEAS As Byte = &H1
    Private Const CMD_DREQ_FACT As Byte = &H2
    Private Const CMD_DREQ_SETUP As Byte = &H3

    ''' <summary>
    ''' Button codes for SendBtn.
    ''' </summary>
    Private Const CMD_SW_1 As Byte = &H1
    Private Const CMD_SW_2 As Byte = &H2
    Private Const CMD_SW_3 As Byte = &H3
    Private Const CMD_SW_23 As Byte = &H4

    'Setup
    Public Property IsAck As Boolean
    ''' <summary>
    ''' Sent as payload byte 1 of every CMD_DREQ request, as 1 when True and 0 when False.
    ''' </summary>
    Public Property UnlockCui As Boolean


    ''' <summary>
    ''' Set by OnRecvData from the ASCII digits of a CMD_DREQ_SETUP reply. They keep their last
    ''' values until another reply arrives.
    ''' </summary>
    Public Property SOKUTEI_TANI As Integer
    Public Property SOKUTEI_TYPE As Integer
    Public Property SOKUTEI_PARA_A As Integer
    Public Property SOKUTEI_PARA_V As Integer
    Public Property PC_LINK As Integer
    Public Property SOKUTEI_MODE As Integer
    Public Property AUTO_PWOFF As Integer
    Public Property LCD_BL As Integer

    ''' <summary>
    ''' The first payload byte of the latest CMD_FACT or CMD_SETUP reply, stored as received.
    ''' </summary>
    Public Property CMD_FACT_result As Integer
    Public Property CMD_SETUP_result As Integer

    'PID
    Public Property PID_P As Single
    Public Property PID_I As Single
    Public Property PID_D As Single

    'CALB
    Public Property CALB_PID_SV As UInt16
    Public Property CALB_PREAMP_GAIN As Single
    Public Property CALB_PREAMP_OFFSET As Single
    Public Property CALB_CHARGE_GAIN As Single
    Public Property CALB_CHARGE_OFFSET As Single
    Public Property CALB_VBAT_LVL As UInt16

    ''' <summary>
    ''' Bit flags that can be OR'ed into maskSet for ReqResCALB. CALIB_GET is zero and sets no bit.
    ''' </summary>
    Public Const CALIB_GET As Byte = &H0
    Public Const CALIB_SET_SV As Byte = 1 << 0
    Public Const CALIB_SET_PREAMP As Byte = 1 << 1
    Public Const CALIB_SET_CHARGE As Byte = 1 << 2
    Public Const CALIB_SET_VBAT As Byte = 1 << 3


    ''' <summary>
    ''' _buff is declared with upper bound MAX_RECV, so it holds 1025 bytes. The largest frame
    ''' accepted is 4 + 521 + 2 = 527 bytes, which fits. RECV_TIMEOUT is in milliseconds, as are
    ''' both WAIT_RES limits.
    ''' </summary>
    Private Const MAX_RECV As Integer = 1024
    Private Const MAX_PACKET_SIZE As Integer = 522
    Private Const RECV_TIMEOUT As Integer = 1000
    Private Const WAIT_RES As Integer = 500
    Private Const WAIT_RES_MCLEAR As Integer = 3000

    ''' <summary>
    ''' A single bitmap, overwritten by every LCD frame. Each OnLcd handler receives this same
    ''' instance, so it must copy the image if it needs to keep it.
    ''' </summary>
    Private _bm As Bitmap

    Public Sub New()
        BaudRate = 38400
        AddHandler DataReceived, AddressOf _port_DataReceived
        ' Palette index 0 is black and 1 is white, so a bit set by OnRecvRemote shows as a white
        ' pixel.
        _bm = New Bitmap(BMW, BMH, Imaging.PixelFormat.Format1bppIndexed)
        Dim pal As Imaging.ColorPalette = _bm.Palette
        pal.Entries(0) = Color.Black
        pal.Entries(1) = Color.White
        _bm.Palette = pal
    End Sub

    ''' <summary>
    ''' Returns True at once if the port is already open. Any exception from Open gives False, with
    ''' no detail.
    ''' </summary>
    Public Function OpenMC30() As Boolean
        Try
            If Me.IsOpen Then Return True
            Open()
            ' Mono's SerialPort never raises DataReceived, so a thread reads in its place.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then
                Dim th As New Threading.Thread(AddressOf PollReceived)
                th.IsBackground = True
                th.Start()
            End If
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Runs while the port is open and ends quietly once it is closed.
    ''' </summary>
    Private Sub PollReceived()
        Try
            Do While Me.IsOpen
                If Me.BytesToRead > 0 Then
                    ' _port_DataReceived never reads its event argument, so passing Nothing here
                    ' is enough.
                    _port_DataReceived(Me, Nothing)
                Else
                    ' The 5 ms sleep keeps an idle port from spinning the CPU.
                    Threading.Thread.Sleep(5)
                End If
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' _readed counts the bytes at the start of _buff that are still unparsed. _swRecv measures the
    ''' time since the previous receive call.
    ''' </summary>
    Private _buff(MAX_RECV) As Byte
    Private _readed As Integer
    Private _swRecv As New Stopwatch

    ''' <summary>
    ''' This runs on the SerialPort event thread, not the UI thread. OnData, OnLcd and OnPIDLog are
    ''' raised from here, so UI handlers must marshal back themselves.
    ''' On Mono, PollReceived's thread calls it instead.
    ''' </summary>
    Private Sub _port_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        ' If bytes are held and more than RECV_TIMEOUT has passed since the last chunk, they are
        ' dropped. This stops a stale partial frame from joining new data.
        If (_readed > 0) AndAlso _swRecv.IsRunning AndAlso _swRecv.ElapsedMilliseconds > RECV_TIMEOUT Then
            _readed = 0
        End If
        _swRecv.Reset()
        _swRecv.Start()
        Dim rdsize As Integer = Me.BytesToRead
        ' If the new bytes would not fit after the held ones, the held bytes are discarded. An
        ' oversized read is then capped, and the rest stays in the port for a later event.
        If rdsize + _readed > MAX_RECV Then
            _readed = 0
        End If
        If rdsize > MAX_RECV Then
            rdsize = MAX_RECV
        End If
        Me.Read(_buff, _readed, rdsize)
        _readed += rdsize
        ' Six bytes is the smallest frame: a zero-length payload plus STX, command, two length
        ' bytes, checksum and ETX.
        While _readed >= 6
            If _buff(0) = STX Then
                ' The payload length is taken from frame bytes 2 and 3 in BitConverter's native
                ' byte order, the same order the senders use.
                Dim size As UInt16 = BitConverter.ToUInt16(_buff, 2)
                If size < MAX_PACKET_SIZE Then
                    ' Full frame length. For example, size 7 from ReqUserSetup gives 13 bytes,
                    ' which matches its buff(12).
                    rdsize = 4 + size + 1 + 1
                    ' The frame is not complete yet. The bytes are kept and parsing waits for the
                    ' next chunk.
                    If _readed < rdsize Then
                        Exit While
                    End If
                    If _buff(4 + size + 1) = ETX Then
                        Dim sum As Integer = 0
                        ' Sums the bytes from index 1 to index 3 + size, the same range CalcCSum
                        ' covers. For ReqMClear the command is 6 and the length bytes are 0, so
                        ' the checksum is 6.
                        For i As Integer = 1 To 4 + size - 1
                            sum += _buff(i)
                        Next
                        If _buff(4 + size) = (sum And &HFF) Then
                            ' Commands with no case here, such as CMD_DATETIME or CMD_MCLEAR, are
                            ' still consumed and still release a waiting WaitRes.
                            Select Case _buff(1)
                                Case CMD_DREQ
                                    OnRecvData(size)
                                Case CMD_FACT
                                    CMD_FACT_result = _buff(4)
                                Case CMD_SETUP
                                    CMD_SETUP_result = _buff(4)
                                Case CMD_LCD
                                    OnRecvRemote(_buff)
                                Case CMD_PID
                                    OnRecvPID()
                                Case CMD_PIDLOG
                                    OnRecvPIDLog()
                                Case CMD_CALB
                                    OnRecvCalb()
                            End Select
                            ' Clears _waitRes only when this reply's command is the one awaited,
                            ' which ends the WaitRes loop with True.
                            If _waitRes = _buff(1) Then
                                _waitRes = 0
                            End If

                            ' Removes the handled frame and moves any following bytes to the
                            ' front, so the next frame starts at index 0.
                            _readed -= rdsize
                            Buffer.BlockCopy(_buff, rdsize, _buff, 0, _readed)

                            IsAck = True
                            Continue While
                        End If
                    End If
                End If
            End If
            ' A missing STX, a length that is too large, a missing ETX or a bad checksum each drop
            ' one byte and rescan. The parser resynchronises on the next STX.
            _readed -= 1
            Buffer.BlockCopy(_buff, 1, _buff, 0, _readed)
        End While
    End Sub

    ''' <summary>
    ''' Sums from index 1 to Length-2. Index Length-2 is the checksum slot, which is still zero when
    ''' callers invoke this, so it adds nothing. ETX is left out.
    ''' </summary>
    Private Function CalcCSum(buff As Byte()) As Byte
        Dim sum As Integer = 0
        For i As Integer = 1 To buff.Length - 2
            sum += buff(i)
        Next
        Return sum And &HFF
    End Function

    Private Sub SendBtn(no As Integer)
        ' Dim buff(6) makes 7 bytes: a 4-byte header, a 1-byte payload, the checksum and ETX. The
        ' other builders size their arrays the same way.
        Dim buff(6) As Byte
        Dim size As UInt16 = 1
        buff(0) = STX
        buff(1) = CMD_SW
        Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)
        buff(4) = no
        buff(buff.Length - 2) = CalcCSum(buff)
        buff(buff.Length - 1) = ETX

        Me.Write(buff, 0, buff.Length)
    End Sub

    ''' <summary>
    ''' Write only: it does not wait, and the reply is parsed later by OnRecvData.
    ''' </summary>
    Public Sub SendDReq(Optional type As Integer = CMD_DREQ_MEAS)
        Dim buff(7) As Byte
        Dim size As UInt16 = 2
        buff(0) = STX
        buff(1) = CMD_DREQ
        Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)
        buff(4) = type
        buff(5) = If(UnlockCui, 1, 0)
        buff(buff.Length - 2) = CalcCSum(buff)
        buff(buff.Length - 1) = ETX

        Me.Write(buff, 0, buff.Length)
    End Sub

    ''' <summary>
    ''' 0 means nothing is awaited. Every command code is nonzero, so any pending wait can be told
    ''' apart.
    ''' </summary>
    Private _waitRes As Byte
    ''' <summary>
    ''' Only one request can be awaited at a time, because a second call overwrites _waitRes.
    ''' Application.DoEvents keeps the UI pumping while this spins until the reply or the timeout.
    ''' The caller sets _waitRes to cmd before it writes the request, so a reply that is handled
    ''' before this call still counts.
    ''' </summary>
    Private Function WaitRes(cmd As Byte, Optional timeout As Integer = WAIT_RES) As Boolean
        ' On timeout it returns False and leaves _waitRes set, so a late reply still clears it
        ' afterwards.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do While sw.ElapsedMilliseconds < timeout
            If _waitRes = 0 Then
                Return True
            End If
            Application.DoEvents()
        Loop
        Return False
    End Function

    Public Function ReqResDReqFact() As Boolean
        Return ReqResDReq(CMD_DREQ_FACT)
    End Function

    Public Function ReqResDReqSetup() As Boolean
        Return ReqResDReq(CMD_DREQ_SETUP)
    End Function

    ''' <summary>
    ''' True when any CMD_DREQ reply arrives in time, whatever its subtype. The parsed values are
    ''' then in the properties.
    ''' </summary>
    Private Function ReqResDReq(type As Integer) As Boolean
        Try
            _waitRes = CMD_DREQ
            SendDReq(type)
            Return WaitRes(CMD_DREQ, WAIT_RES)
        Catch ex As Exception
        End Try
        Return False
    End Function

    Public Function ReqResFact(sokutei_tani As Integer) As Boolean
        Try
            Dim buff(6) As Byte
            Dim size As UInt16 = 1
            buff(0) = STX
            buff(1) = CMD_FACT
            Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)
            ' Assigning the Integer to a Byte throws if the value is outside 0 to 255. The Catch
            ' then turns that into False.
            buff(4) = sokutei_tani
            buff(buff.Length - 2) = CalcCSum(buff)
            buff(buff.Length - 1) = ETX
            _waitRes = CMD_FACT
            Me.Write(buff, 0, buff.Length)

            Return WaitRes(CMD_FACT, WAIT_RES)
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The seven arguments go into payload bytes 0 to 6 in order. After True, the reply status is
    ''' in CMD_SETUP_result.
    ''' </summary>
    Public Function ReqUserSetup(type As Integer, a As Integer, v As Integer, link As Integer, mode As Integer, auto As Integer, bl As Integer) As Boolean
        Try
            Dim buff(12) As Byte
            Dim size As UInt16 = 7
            buff(0) = STX
            buff(1) = CMD_SETUP
            Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)
            buff(4) = type
            buff(5) = a
            buff(6) = v
            buff(7) = link
            buff(8) = mode
            buff(9) = auto
            buff(10) = bl
            buff(buff.Length - 2) = CalcCSum(buff)
            buff(buff.Length - 1) = ETX
            _waitRes = CMD_SETUP
            Me.Write(buff, 0, buff.Length)

            Return WaitRes(CMD_SETUP, WAIT_RES)
        Catch ex As Exception
        End Try
        Return False
    End Function

    Public Function ReqDateTime(dt As DateTime) As Boolean
        Try
            Dim buff(11) As Byte
            Dim size As UInt16 = 6
            buff(0) = STX
            buff(1) = CMD_DATETIME
            Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)
            ' The year is sent as an offset from 2000, so only years 2000 to 2255 fit. Any other
            ' year throws in CByte and the method returns False.
            buff(4) = CByte(dt.Year - 2000)
            buff(5) = CByte(dt.Month)
            buff(6) = CByte(dt.Day)
            buff(7) = CByte(dt.Hour)
            buff(8) = CByte(dt.Minute)
            buff(9) = CByte(dt.Second)
            buff(buff.Length - 2) = CalcCSum(buff)
            buff(buff.Length - 1) = ETX
            _waitRes = CMD_DATETIME
            Me.Write(buff, 0, buff.Length)

            Return WaitRes(CMD_DATETIME, WAIT_RES)
        Catch ex As Exception
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Carries no payload, so the frame is 6 bytes. It waits WAIT_RES_MCLEAR instead of the shorter
    ''' WAIT_RES.
    ''' </summary>
    Public Function ReqMClear() As Boolean
        Try
            Dim buff(5) As Byte
            Dim size As UInt16 = 0
            buff(0) = STX
            buff(1) = CMD_MCLEAR
            Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)
            buff(buff.Length - 2) = CalcCSum(buff)
            buff(buff.Length - 1) = ETX
            _waitRes = CMD_MCLEAR
            Me.Write(buff, 0, buff.Length)
            Return WaitRes(CMD_MCLEAR, WAIT_RES_MCLEAR)
        Catch ex As Exception
        End Try
        Return False
    End Function

    '=========================================================


    ''' <summary>
    ''' False when the request could not be written, e.g. to a closed port.
    ''' </summary>
    Public Function SendPIDLog(enable As Boolean) As Boolean
        Try
            Dim buff(6) As Byte
            Dim size As UInt16 = 1
            buff(0) = STX
            buff(1) = CMD_PIDLOG
            Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)

            ' 1 enables and 0 disables. Log records arrive later as CMD_PIDLOG frames, which
            ' OnRecvPIDLog handles.
            buff(4) = If(enable, 1, 0)
            buff(buff.Length - 2) = CalcCSum(buff)
            buff(buff.Length - 1) = ETX
            Me.Write(buff, 0, buff.Length)
            Return True
        Catch ex As Exception

        End Try
        Return False
    End Function
    ''' <summary>
    ''' Writes the three Singles at payload offsets 0, 4 and 8. OnRecvPID reads a reply with the
    ''' same layout.
    ''' </summary>
    Public Function ReqResPID(p As Single, i As Single, d As Single) As Boolean
        Try
            Dim buff(17) As Byte
            Dim size As UInt16 = 12
            buff(0) = STX
            buff(1) = CMD_PID
            Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)
            Buffer.BlockCopy(BitConverter.GetBytes(p), 0, buff, 4, 4)
            Buffer.BlockCopy(BitConverter.GetBytes(i), 0, buff, 8, 4)
            Buffer.BlockCopy(BitConverter.GetBytes(d), 0, buff, 12, 4)
            buff(buff.Length - 2) = CalcCSum(buff)
            buff(buff.Length - 1) = ETX
            _waitRes = CMD_PID
            Me.Write(buff, 0, buff.Length)
            Return WaitRes(CMD_PID, WAIT_RES)
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The 21-byte payload is the mask, sv, four Singles and vbat_lvl, making a 27-byte frame.
    ''' OnRecvCalb reads the reply with sv at frame offset 4, so there is no mask byte in front of
    ''' it.
    ''' </summary>
    Public Function ReqResCALB(maskSet As Byte, Optional sv As UInt16 = 0, Optional preampGain As Single = 0, Optional preampOffset As Single = 0, Optional chargeGain As Single = 0, Optional chargeOffset As Single = 0, Optional vbat_lvl As UInt16 = 0) As Boolean
        Try
            Dim buff(26) As Byte
            Dim size As UInt16 = 1 + 2 + 4 + 4 + 4 + 4 + 2
            buff(0) = STX
            buff(1) = CMD_CALB
            Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)
            buff(4) = maskSet
            Buffer.BlockCopy(BitConverter.GetBytes(sv), 0, buff, 5, 2)
            Buffer.BlockCopy(BitConverter.GetBytes(preampGain), 0, buff, 7, 4)
            Buffer.BlockCopy(BitConverter.GetBytes(preampOffset), 0, buff, 11, 4)
            Buffer.BlockCopy(BitConverter.GetBytes(chargeGain), 0, buff, 15, 4)
            Buffer.BlockCopy(BitConverter.GetBytes(chargeOffset), 0, buff, 19, 4)
            Buffer.BlockCopy(BitConverter.GetBytes(vbat_lvl), 0, buff, 23, 2)
            buff(buff.Length - 2) = CalcCSum(buff)
            buff(buff.Length - 1) = ETX
            _waitRes = CMD_CALB
            Me.Write(buff, 0, buff.Length)
            Return WaitRes(CMD_CALB, WAIT_RES)
        Catch ex As Exception
        End Try
        Return False
    End Function


    Public Sub SendTrim(start As Boolean)
        Dim buff(6) As Byte
        Dim size As UInt16 = 1
        buff(0) = STX
        buff(1) = CMD_TRIM
        Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)
        ' 1 is sent for start and 2 for stop. Nothing waits for a reply.
        buff(4) = If(start, 1, 2)
        buff(buff.Length - 2) = CalcCSum(buff)
        buff(buff.Length - 1) = ETX
        Me.Write(buff, 0, buff.Length)
    End Sub

    ''' <summary>
    ''' Requests the screen contents. The reply goes to OnRecvRemote, which raises OnLcd.
    ''' </summary>
    Public Sub SendLcd()
        Dim buff(5) As Byte
        Dim size As UInt16 = 0
        buff(0) = STX
        buff(1) = CMD_LCD
        Buffer.BlockCopy(BitConverter.GetBytes(size), 0, buff, 2, 2)
        buff(buff.Length - 2) = CalcCSum(buff)
        buff(buff.Length - 1) = ETX
        Me.Write(buff, 0, buff.Length)
    End Sub


    Public Sub sendSW1()
        SendBtn(CMD_SW_1)
    End Sub

    Public Sub sendSW2()
        SendBtn(CMD_SW_2)
    End Sub

    Public Sub sendSW3()
        SendBtn(CMD_SW_3)
    End Sub

    Public Sub sendSW23()
        SendBtn(CMD_SW_23)
    End Sub

    '====================================================================

    Private Sub OnRecvData(size As Integer)
        ' Reads the frame straight from _buff. This is only valid during dispatch, before
        ' _port_DataReceived shifts the frame out.
        Select Case _buff(4)
            Case CMD_DREQ_MEAS
                ' A reply that holds only the subtype byte raises OnData with Nothing, so handlers
                ' must accept Nothing.
                If size <= 1 Then
                    RaiseEvent OnData(Nothing)
                Else

                    Dim ret As New stData

                    ' Payload layout read here: 8 ASCII characters of sensitivity at offsets 5 to
                    ' 12, unit flags at 13 and 15, 4 bias digits at 23 to 26, and two ASCII digits
                    ' each for year, month, day, hour, minute and second at 27 to 38.
                    ret.sensivity = Encoding.ASCII.GetString(_buff, 5, 8)
                    If _buff(13) = AscW("0"c) Then
                        If _buff(15) = AscW("0"c) Then
                            ret.s_unit = "mV/m/s2"
                        Else
                            ret.s_unit = "pC/m/s2"
                        End If
                    Else
                        If _buff(15) = AscW("0"c) Then
                            ret.s_unit = "mV/G"
                        Else
                            ret.s_unit = "pC/G"
                        End If
                    End If
                    Dim val1 As Double
                    If _buff(15) = AscW("0"c) Then
                        If Double.TryParse(Encoding.ASCII.GetString(_buff, 23, 4), val1) Then
                            ' The bias digits are hundredths, so "1234" becomes 12.34 and is shown
                            ' as "12.34". Text that does not parse shows as "---".
                            ret.bias = (val1 / 100).ToString("F2")

                        Else
                            ret.bias = "---"
                        End If
                        ret.b_unit = "V"
                    Else
                        ret.bias = ""
                        ret.b_unit = ""
                    End If

                    ret.datetime = "20" & Encoding.ASCII.GetString(_buff, 27, 2) & "/" & Encoding.ASCII.GetString(_buff, 29, 2) & "/" & Encoding.ASCII.GetString(_buff, 31, 2) _
                    & " " & Encoding.ASCII.GetString(_buff, 33, 2) & ":" & Encoding.ASCII.GetString(_buff, 35, 2) & ":" & Encoding.ASCII.GetString(_buff, 37, 2)

                    RaiseEvent OnData(ret)
                End If
            Case CMD_DREQ_FACT
                ' Each setting arrives as one ASCII digit, so '3' minus '0' stores 3.
                SOKUTEI_TANI = _buff(5) - AscW("0"c)

            Case CMD_DREQ_SETUP
                SOKUTEI_TYPE = _buff(5) - AscW("0"c)
                SOKUTEI_PARA_A = _buff(6) - AscW("0"c)
                SOKUTEI_PARA_V = _buff(7) - AscW("0"c)
                PC_LINK = _buff(8) - AscW("0"c)
                SOKUTEI_MODE = _buff(9) - AscW("0"c)
                AUTO_PWOFF = _buff(10) - AscW("0"c)
                LCD_BL = _buff(11) - AscW("0"c)

        End Select
    End Sub

    ''' <summary>
    ''' The input stores 8 vertical pixels per byte, bit 0 at the top, in bands of 122 bytes. The
    ''' output is 1bpp rows of 16 bytes, leftmost pixel in the high bit. For example, pixel x=10,
    ''' y=13 reads byte 4+10+1*122=136 with mask &amp;H20 and sets byte 1+13*16=209 with mask
    ''' &amp;H20.
    ''' </summary>
    Private Sub OnRecvRemote(buff() As Byte)
        Dim bmbuff(BMSIZE) As Byte
        Dim bitbase() As Byte = {1, 2, 4, 8, &H10, &H20, &H40, &H80}
        Dim infbase() As Byte = {&H80, &H40, &H20, &H10, 8, 4, 2, 1}
        Try
            For y As Integer = 0 To BMH - 1
                For x As Integer = 0 To BMW - 1
                    If (buff(4 + x + (y \ 8) * BMW)) And bitbase(y Mod 8) Then
                        ' Adding works like OR here because within one output byte each x mod 8
                        ' adds a different single bit.
                        bmbuff((x \ 8) + y * BMWBYTES) += infbase(x Mod 8)
                    End If
                Next
            Next

            ' Rows of a 1bpp GDI+ bitmap are padded to a multiple of 4 bytes. 16 already is, so
            ' the 512 bytes copied in one block land row by row.
            Dim bmd As BitmapData = _bm.LockBits(New Rectangle(0, 0, BMW, BMH), Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format1bppIndexed)
            Marshal.Copy(bmbuff, 0, bmd.Scan0, BMSIZE)
            _bm.UnlockBits(bmd)
        Catch ex As Exception
        End Try
        ' Raised even when the conversion failed, in which case handlers see the previous image.
        RaiseEvent OnLcd(_bm)
    End Sub

    Private Sub OnRecvPID()
        PID_P = BitConverter.ToSingle(_buff, 4)
        PID_I = BitConverter.ToSingle(_buff, 8)
        PID_D = BitConverter.ToSingle(_buff, 12)
    End Sub

    Private Sub OnRecvPIDLog()
        ' The record count is the payload length divided by 6. A zero-length payload gives an
        ' empty array, and the event is still raised.
        Dim n As Integer = BitConverter.ToInt16(_buff, 2) / 6
        Dim logs(n - 1) As stPIDLog
        For i As Integer = 0 To n - 1
            Dim adr As Integer = 4 + i * 6
            logs(i).ad = BitConverter.ToUInt16(_buff, adr + 0)
            logs(i).mv = BitConverter.ToUInt16(_buff, adr + 2)
            logs(i).meas = BitConverter.ToUInt16(_buff, adr + 4)
        Next
        RaiseEvent OnPIDLog(logs)
    End Sub

    Private Sub OnRecvCalb()
        ' Reads the reply at frame offsets 4 to 23: sv, four Singles, then the battery level.
        CALB_PID_SV = BitConverter.ToUInt16(_buff, 4)
        CALB_PREAMP_GAIN = BitConverter.ToSingle(_buff, 6)
        CALB_PREAMP_OFFSET = BitConverter.ToSingle(_buff, 10)
        CALB_CHARGE_GAIN = BitConverter.ToSingle(_buff, 14)
        CALB_CHARGE_OFFSET = BitConverter.ToSingle(_buff, 18)
        CALB_VBAT_LVL = BitConverter.ToUInt16(_buff, 22)
    End Sub
End Class
