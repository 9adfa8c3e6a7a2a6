Imports System.Collections.Concurrent
Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports MC30_MEASURE

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The test's end of a socat pty pair: the program's end is linked at /dev/ttyUSB&lt;name&gt;, where
''' the port menu lists it. Received frames are kept in order; Answer may reply to each.
''' </summary>
Public Class Peer
    Implements IDisposable
    Public ReadOnly PortName As String
    Public ReadOnly Frames As New BlockingCollection(Of Byte())
    Public Answer As Func(Of Byte(), Byte())
    Private ReadOnly _socat As Process
    Private ReadOnly _port As SerialPort

    Public Sub New(Optional name As String = "test")
        PortName = "/dev/ttyUSB" & name
        Unlink()
        _socat = Process.Start("socat", String.Format("pty,raw,echo=0,link={0} pty,raw,echo=0,link=/tmp/mc30-{1}", PortName, name))
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do Until File.Exists(PortName) AndAlso File.Exists("/tmp/mc30-" & name) OrElse sw.ElapsedMilliseconds > 5000
            Threading.Thread.Sleep(20)
        Loop
        _port = New SerialPort("/tmp/mc30-" & name, 38400)
        _port.Open()
        ' By default each poll is answered "no record", which keeps the program connected.
        Answer = Function(f) If(f(1) = 1 AndAlso f(4) = 1, Frame(1, 1), Nothing)
        Dim th As New Threading.Thread(AddressOf Reader)
        th.IsBackground = True
        th.Start()
    End Sub

    Private Sub Reader()
        Dim buf As New List(Of Byte)
        Try
            Do While _port.IsOpen
                If _port.BytesToRead = 0 Then
                    Threading.Thread.Sleep(2)
                    Continue Do
                End If
                Dim rd(_port.BytesToRead - 1) As Byte
                buf.AddRange(rd.Take(_port.Read(rd, 0, rd.Length)))
                Do While buf.Count >= 4 AndAlso buf.Count >= buf(2) + buf(3) * 256 + 6
                    Dim f() As Byte = buf.Take(buf(2) + buf(3) * 256 + 6).ToArray()
                    buf.RemoveRange(0, f.Length)
                    Dim reply() As Byte = Answer(f)
                    If reply IsNot Nothing Then Write(reply)
                    Frames.Add(f)
                Loop
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>An exact frame: STX, command, length, payload, checksum, ETX.</summary>
    Public Shared Function Frame(cmd As Byte, ParamArray payload() As Byte) As Byte()
        Dim f As New List(Of Byte) From {2, cmd, CByte(payload.Length And &HFF), CByte(payload.Length >> 8)}
        f.AddRange(payload)
        f.Add(CByte(f.Skip(1).Sum(Function(b) CInt(b)) And &HFF))
        f.Add(3)
        Return f.ToArray()
    End Function

    Public Sub Write(bytes() As Byte)
        _port.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>The next received frame of this command, skipping the others; Nothing on time-out.</summary>
    Public Function NextFrame(cmd As Byte, Optional ms As Integer = 3000) As Byte()
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim f() As Byte = Nothing
        Do While Ui.WaitFor(Function() Frames.TryTake(f), ms - CInt(sw.ElapsedMilliseconds))
            If f(1) = cmd Then Return f
        Loop
        Return Nothing
    End Function

    ''' <summary>Forgets the frames received so far.</summary>
    Public Sub Drain()
        Dim f() As Byte = Nothing
        Do While Frames.TryTake(f)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _port.Close()
        _socat.Kill()
        _socat.WaitForExit()
        Unlink()
    End Sub

    Private Sub Unlink()
        File.Delete(PortName)
        File.Delete("/tmp/mc30-" & PortName.Substring(11))
    End Sub
End Class

Public Module Ui
    ''' <summary>Pumps the message loop until the condition holds; False on time-out.</summary>
    Public Function WaitFor(cond As Func(Of Boolean), Optional ms As Integer = 3000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(2)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Runs act on the next modal form of type T (a message box is a Form on Mono) that match accepts, once
    ''' it shows and its Load has finished: Mono raises Load inside ShowDialog, after the form is already
    ''' Modal and Visible, and keeps the end of Load in Form's private field is_loaded.
    ''' </summary>
    Public Sub OnModal(Of T As Form)(act As Action(Of T), Optional match As Func(Of T, Boolean) = Nothing)
        Dim loaded As FieldInfo = GetType(Form).GetField("is_loaded", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f As T = Application.OpenForms.OfType(Of T).LastOrDefault(Function(m) m.Modal AndAlso m.Visible AndAlso CBool(loaded.GetValue(m)) AndAlso (match Is Nothing OrElse match(m)))
                                If f Is Nothing Then Exit Sub
                                tm.Stop()
                                act(f)
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>Answers the next message box with OK or Cancel and returns its text.</summary>
    Public Function AnswerBox(ok As Boolean) As Func(Of String)
        Dim text As String = Nothing
        OnModal(Of Form)(Sub(f)
                             text = CStr(Field(f, "msgbox_text"))
                             f.DialogResult = If(ok, DialogResult.OK, DialogResult.Cancel)
                         End Sub, Function(f) f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing)
        Return Function() text
    End Function

    ''' <summary>Fills the next file dialog (a form of Mono's own) with the path and confirms it.</summary>
    Public Sub AnswerFileDialog(file As String)
        OnModal(Of Form)(Sub(f)
                             f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                             f.Controls.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                         End Sub)
    End Sub

    Public Function Field(obj As Object, name As String) As Object
        Return obj.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj)
    End Function

    ''' <summary>The settings file beside the program, as MainForm_Load finds it.</summary>
    Public ReadOnly Property IniApp As String
        Get
            Return Path.ChangeExtension(GetType(frmMain).Assembly.Location, "ini")
        End Get
    End Property

    ''' <summary>frmMain as the program shows it, connected to the peer through the port menu.</summary>
    Public Function Connect(peer As Peer) As frmMain
        Dim fm As New frmMain
        fm.Show()
        Pick(fm, peer)
        If WaitFor(Function() fm.btnSW1.Enabled) Then Return fm
        fm.Dispose()
        Throw New TimeoutException("not connected")
    End Function

    ''' <summary>Picks the peer's port in the COM port menu, as it lists the serial ports.</summary>
    Public Sub Pick(fm As frmMain, peer As Peer)
        fm.menuSetupPort.ShowDropDown()
        fm.menuSetupPort.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = peer.PortName).PerformClick()
        fm.menuSetupPort.HideDropDown()
    End Sub
End Module
