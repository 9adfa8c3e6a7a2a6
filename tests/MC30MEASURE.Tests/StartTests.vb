Imports System.IO
Imports MC30_MEASURE

Public Class StartTests
    ''' <summary>Whether a window's title holds the text, as xdotool finds it.</summary>
    Shared Function Titled(text As String) As Boolean
        Using x As Process = Process.Start("xdotool", "search --name """ & text & """")
            x.WaitForExit()
            Return x.ExitCode = 0
        End Using
    End Function

    <Fact>
    Sub StartReadsSettings()
        Using peer As New Peer("start")
            File.WriteAllText(IniApp, "[Setup]" & vbLf & "Port=" & peer.PortName & vbLf & "[Current]" & vbLf & "menuSetupLinkCUI=0" & vbLf)
            Using fm As New frmMain
                fm.Show()
                Assert.Equal("MC-30データ転送 - 新規作成", fm.Text)
                Assert.False(fm.menuSetupLinkCUI.Checked)
                Assert.Equal(Color.Gray.ToArgb, CType(fm.picLcd.Image, Bitmap).GetPixel(0, 0).ToArgb)
            End Using

            ' The program itself, started with no argument, polls the settings' port with the tick off.
            Using p As Process = Process.Start("mono", GetType(frmMain).Assembly.Location)
                Try
                    Assert.Equal(Peer.Frame(1, 1, 0), peer.NextFrame(1, 10000))
                Finally
                    p.Kill()
                End Try
            End Using

            ' Arguments: the first names the port in place of the settings' one, and a CSV file is opened.
            clsIniFile.WriteString("Setup", "Port", "/dev/ttyUSBnone", IniApp)
            Dim csv As String = FileTests.NewFile("No.,Sensitivity,Unit,Bias,Unit,DateTime,Note")
            peer.Drain()
            Using p As Process = Process.Start("mono", String.Join(" ", GetType(frmMain).Assembly.Location, peer.PortName, csv))
                Try
                    Assert.NotNull(peer.NextFrame(1, 10000))
                    Assert.True(WaitFor(Function() Titled(csv), 5000))
                Finally
                    p.Kill()
                End Try
            End Using
        End Using
    End Sub
End Class
