Imports System.IO
Imports MC30_MEASURE

Public Class StartTests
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
        End Using
    End Sub
End Class
