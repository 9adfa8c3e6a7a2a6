Imports System.Text
Imports MC30_MEASURE

''' <summary>The jobs that talk to the meter, through frmMain as the program shows it.</summary>
Public Class MeterTests
    ''' <summary>A measurement record as the meter sends it: 35 payload bytes.</summary>
    Shared Function Record(sens As String, unitFlag As Char, outFlag As Char, bias As String) As Byte()
        ' The payload is a leading byte 1, the sensitivity text, the unit flag, a space, the
        ' output flag, seven spaces, the bias digits and a 12-digit date-time: 1+8+1+1+1+7+4+12 =
        ' 35 bytes.
        Return Peer.Frame(1, {CByte(1)}.Concat(Encoding.ASCII.GetBytes(sens & unitFlag & " " & outFlag & Space(7) & bias & "261216102030")).ToArray())
    End Function

    <Fact>
    Sub ConnectionWatch()
        Using peer As New Peer, fm As frmMain = Connect(peer)
            ' The first command-1 poll must carry the CUI menu's tick as its last value, 1 when
            ' checked and 0 when not.
            Assert.Equal(Peer.Frame(1, 1, If(fm.menuSetupLinkCUI.Checked, 1, 0)), peer.NextFrame(1))
            ' Once polls go unanswered, the form must disable the key buttons within 2.5 s and
            ' paint the LCD picture gray.
            peer.Answer = Function(f) Nothing
            Assert.True(WaitFor(Function() Not fm.btnSW1.Enabled, 2500))
            Assert.False(fm.btnSW1.Enabled AndAlso fm.btnSW23.Enabled)
            Assert.Equal(Color.Gray.ToArgb, CType(fm.picLcd.Image, Bitmap).GetPixel(0, 0).ToArgb)
        End Using
    End Sub

    <Fact>
    Sub MeasurementBecomesRow()
        Using peer As New Peer, fm As frmMain = Connect(peer)
            Dim n As Integer
            ' The counter makes only the first command-1 poll return a record. Later polls get a
            ' bare Frame(1, 1), so exactly one row appears.
            peer.Answer = Function(f) If(f(1) = 1, If(Threading.Interlocked.Increment(n) > 1, Peer.Frame(1, 1), Record("   10.23", "0"c, "0"c, "1234")), Nothing)
            Assert.True(WaitFor(Function() fm.dgv.RowCount = 1))
            Dim row = fm.dgv.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray()
            ' Worked example: unit flag '0' gives "mV/m/s2", bias "1234" gives "12.34" in "V", and
            ' "261216102030" gives "2026/12/16 10:20:30". The note cell stays Nothing.
            Assert.Equal({"1", "   10.23", "mV/m/s2", "12.34", "V", "2026/12/16 10:20:30", Nothing}, row)
            ' Adding the row must mark the document modified through the private _modify field.
            Assert.True(CBool(Field(fm, "_modify")))
        End Using
    End Sub

    <Fact>
    Sub RemoteLcd()
        Using peer As New Peer, fm As frmMain = Connect(peer)
            ' The buffer is 4 rows of 122 bytes. Bit &H20 (bit 5) of byte 10 in row 1 maps to
            ' pixel x 10, y 1×8+5 = 13. That pixel turns white while its neighbours stay black.
            Dim lcd(4 * 122 - 1) As Byte
            lcd(10 + 1 * 122) = &H20
            peer.Answer = Function(f) If(f(1) = &H11, Peer.Frame(&H11, lcd), If(f(1) = 1, Peer.Frame(1, 1), Nothing))
            Assert.NotNull(peer.NextFrame(&H11))
            Assert.True(WaitFor(Function() fm.picLcd.Image.Width = 122 AndAlso CType(fm.picLcd.Image, Bitmap).GetPixel(0, 0).ToArgb = Color.Black.ToArgb))
            Dim bm As Bitmap = CType(fm.picLcd.Image, Bitmap)
            Assert.Equal(Color.White.ToArgb, bm.GetPixel(10, 13).ToArgb)
            Assert.Equal(Color.Black.ToArgb, bm.GetPixel(11, 13).ToArgb)
            Assert.Equal(Color.Black.ToArgb, bm.GetPixel(10, 12).ToArgb)

            ' OnDoubleClick is protected, so reflection raises it. The form must then put the LCD
            ' image on the clipboard.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(fm.picLcd, {EventArgs.Empty})
            Assert.True(Clipboard.ContainsImage())
        End Using
    End Sub

    <Fact>
    Sub RemoteKeys()
        Using peer As New Peer, fm As frmMain = Connect(peer)
            fm.btnSW1.PerformClick()
            fm.btnSW2.PerformClick()
            fm.btnSW3.PerformClick()
            fm.btnSW23.PerformClick()
            ' The four clicks must come out as command &H10 frames carrying key codes 1 to 4, in
            ' click order.
            For key As Byte = 1 To 4
                Assert.Equal(Peer.Frame(&H10, key), peer.NextFrame(&H10))
            Next
        End Using
    End Sub

    <Fact>
    Sub PortMenuReconnects()
        Using peer As New Peer, other As New Peer("other"), fm As frmMain = Connect(peer)
            ' Choosing another port from the menu must reconnect to it, re-enable the buttons and
            ' save its name under Setup/Port.
            Pick(fm, other)
            Assert.NotNull(other.NextFrame(1))
            Assert.True(WaitFor(Function() fm.btnSW1.Enabled))
            Assert.Equal(other.PortName, clsIniFile.GetString("Setup", "Port", "", IniApp))
        End Using
    End Sub

    <Fact>
    Sub CuiToggle()
        Using peer As New Peer, fm As frmMain = Connect(peer)
            Dim was As Boolean = fm.menuSetupLinkCUI.Checked
            fm.menuSetupLinkCUI.PerformClick()
            Assert.Equal(Not was, fm.menuSetupLinkCUI.Checked)
            ' The sixth byte of a later poll must follow the new tick. The ini default of 5 makes
            ' a missing key fail the check.
            Assert.True(WaitFor(Function() peer.NextFrame(1)(5) = If(was, 0, 1)))
            Assert.Equal(If(was, 0, 1), clsIniFile.GetInt("Current", "menuSetupLinkCUI", 5, IniApp))
        End Using
    End Sub

    <Fact>
    Sub TrimMode()
        Using peer As New Peer, fm As frmMain = Connect(peer)
            Dim box As Func(Of String) = AnswerBox(True)
            Dim pt As Point = fm.PointToScreen(New Point(fm.btnSW1.Left + 5, fm.Panel1.Top + 2))
            ' A double-click with Shift+Ctrl+Alt held over the panel must show btnTrim within 5 s,
            ' raise a confirmation box and make the factory menu available.
            Process.Start("xdotool", String.Format("mousemove {0} {1} keydown shift+ctrl+alt click --repeat 2 --delay 80 1 keyup shift+ctrl+alt", pt.X, pt.Y))
            Assert.True(WaitFor(Function() fm.btnTrim.Visible, 5000))
            Assert.StartsWith("トリムモードへ移行します。", box())
            Assert.True(fm.menuSetupFactory.Available)
            fm.btnTrim.PerformClick()
            ' Clicking Trim must send command 4 with the byte 1.
            Assert.Equal(Peer.Frame(4, 1), peer.NextFrame(4))
        End Using
    End Sub
End Class
