Imports System.IO
Imports System.Text
Imports MC30_MEASURE

''' <summary>The dialogs that set up the meter, opened from frmMain's menu as the program opens them.</summary>
Public Class DialogTests
    <Fact>
    Sub FactorySettings()
        ' The settings file beside the program gives Type=1 and A=2. The dialog lists these as
        ' charge and 4.0mA and sends them as the first two setup bytes.
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(IniApp), "MC30_Factory.ini"), "[Setup]" & vbLf & "Type=1" & vbLf & "A=2" & vbLf)
        Using peer As New Peer, fm As frmMain = Connect(peer)
            ' Polls get no record; setup (3), date and time (5) and memory clear (6) get status 0;
            ' other commands go unanswered.
            peer.Answer = Function(f) If(f(1) = 1, Peer.Frame(1, 1), If(f(1) = 3 OrElse f(1) = 5 OrElse f(1) = 6, Peer.Frame(f(1), 0), Nothing))
            Dim items() As String = Nothing
            Dim box As Func(Of String) = Nothing
            ' Reads the listed settings, arms OK for the box that the OK button brings up, then
            ' confirms.
            OnModal(Of frmFactSetup)(Sub(d)
                                         items = d.listSetup.Items.Cast(Of String).ToArray()
                                         box = AnswerBox(True)
                                         d.btnOK.PerformClick()
                                     End Sub)
            fm.menuSetupFactory.Visible = True
            fm.menuSetupFactory.PerformClick()
            Assert.Equal("測定センサータイプ:" & vbTab & "charge", items(0))
            Assert.Equal("プリアンプ電流:" & vbTab & "4.0mA", items(1))
            Assert.Equal("出荷設定を更新しました", box())
            ' NextFrame drops the frames of other commands that it passes over, so taking 5, then
            ' 6, then 3 also checks that the program sends them in that order, starting with
            ' today's year minus 2000, month and day.
            Dim dt() As Byte = peer.NextFrame(5)
            Assert.Equal({CByte(Now.Year - 2000), CByte(Now.Month), CByte(Now.Day)}, dt.Skip(4).Take(3))
            Assert.Equal(Peer.Frame(6), peer.NextFrame(6))
            ' The file names only Type and A, yet all seven setup bytes go out: 1 and 2 from the
            ' file, then 0, 0, 1, 1, 1.
            Assert.Equal(Peer.Frame(3, 1, 2, 0, 0, 1, 1, 1), peer.NextFrame(3))
        End Using
    End Sub

    <Fact>
    Sub UserSettings()
        Using peer As New Peer, fm As frmMain = Connect(peer)
            ' Polls go unanswered here, so that no poll's reply stands for the settings' reply.
            peer.Answer = Function(f) If(f(1) = 1 AndAlso f(4) = 3, Peer.Frame(1, Encoding.ASCII.GetBytes(Chr(3) & "0210101")), If(f(1) = 3, Peer.Frame(3, 0), Nothing))
            ' Earlier frames are forgotten, and a fresh poll is awaited before the dialog opens.
            peer.Drain()
            peer.NextFrame(1)
            Dim box As Func(Of String) = Nothing
            Dim read() As Boolean = Nothing
            OnModal(Of frmUserSetup)(Sub(d)
                                         ' Each reply digit, 0,2,1,0,1,0,1, must check one radio;
                                         ' the auto power-off digit 0 is expected to check
                                         ' radioAUTO_PWOFF1.
                                         read = {d.radioSOKUTEI_TYPE0.Checked, d.radioSOKUTEI_PARA_A2.Checked, d.radioSOKUTEI_PARA_V1.Checked,
                                                 d.radioPC_LINK0.Checked, d.radioSOKUTEI_MODE1.Checked, d.radioAUTO_PWOFF1.Checked, d.radioLCD_BL1.Checked}
                                         d.radioSOKUTEI_TYPE1.Checked = True
                                         box = AnswerBox(True)
                                         d.btnSetup.PerformClick()
                                     End Sub)
            fm.menuSetupUser.PerformClick()
            Assert.Equal({True, True, True, True, True, True, True}, read)
            Assert.Equal("設定を更新しました", box())
            ' Only the sensor type changes. The setup is sent back as the raw values
            ' 1,2,1,0,1,0,1, not as the ASCII digits it was read in.
            Assert.Equal(Peer.Frame(3, 1, 2, 1, 0, 1, 0, 1), peer.NextFrame(3))
        End Using
    End Sub

    <Fact>
    Sub PidControl()
        Using peer As New Peer, fm As frmMain = Connect(peer)
            Dim gains() As Byte = BitConverter.GetBytes(1.5F).Concat(BitConverter.GetBytes(0.5F)).Concat(BitConverter.GetBytes(0.0F)).ToArray()
            ' Replies to 0x12 with the held gains. A payload with any nonzero byte is a write and
            ' replaces the gains first; an all-zero payload is only a read.
            peer.Answer = Function(f)
                              If f(1) = 1 Then Return Peer.Frame(1, 1)
                              If f(1) <> &H12 Then Return Nothing
                              If f.Skip(4).Take(12).Any(Function(b) b <> 0) Then gains = f.Skip(4).Take(12).ToArray()
                              Return Peer.Frame(&H12, gains)
                          End Function
            Dim shown() As String = Nothing
            Dim box As Func(Of String) = Nothing
            OnModal(Of frmPID)(Sub(d)
                                   shown = {d.textPID_P.Text, d.textPID_I.Text, d.textPID_D.Text}
                                   ' Sends two PID log records, ad 0 mv 0x800 meas 0x8000 and ad
                                   ' 0xFFFF mv 0x7FF meas 0x8000, after which picPID must get an
                                   ' image.
                                   peer.Write(Peer.Frame(&H13, 0, 0, 0, 8, 0, &H80, &HFF, &HFF, &HFF, 7, 0, &H80))
                                   WaitFor(Function() d.picPID.Image IsNot Nothing)
                                   Assert.NotNull(d.picPID.Image)
                                   d.textPID_P.Text = "2.5"
                                   box = AnswerBox(True)
                                   d.btnPID.PerformClick()
                                   shown = shown.Concat({d.textPID_P.Text}).ToArray()
                                   d.Close()
                               End Sub)
            fm.menuSetupPID.Visible = True
            fm.menuSetupPID.PerformClick()
            Assert.Equal({"1.5", "0.5", "0", "2.5"}, shown)
            Assert.Equal("PID値を設定しました", box())
            Dim zero(11) As Byte
            ' The dialog first reads the gains with an all-zero 0x12, and only then turns the PID
            ' log on.
            Assert.Equal(Peer.Frame(&H12, zero), peer.NextFrame(&H12))
            Assert.Equal(Peer.Frame(&H13, 1), peer.NextFrame(&H13))
            ' The write carries the edited P of 2.5. It is followed by another all-zero read and,
            ' last, by the log being switched off.
            Assert.Equal(Peer.Frame(&H12, gains), peer.NextFrame(&H12))
            Assert.Equal(2.5F, BitConverter.ToSingle(gains, 0))
            Assert.Equal(Peer.Frame(&H12, zero), peer.NextFrame(&H12))
            Assert.Equal(Peer.Frame(&H13, 0), peer.NextFrame(&H13))
        End Using
    End Sub

    <Fact>
    Sub Calibration()
        Using peer As New Peer, fm As frmMain = Connect(peer)
            ' The meter holds SV 100, preamp gain and offset 1.5 and 0.25, charge gain and offset
            ' 2 and -0.5, and battery level 7.
            Dim held() As Byte = BitConverter.GetBytes(CUShort(100)).Concat({1.5F, 0.25F, 2.0F, -0.5F}.SelectMany(Function(v) BitConverter.GetBytes(v))).Concat(BitConverter.GetBytes(CUShort(7))).ToArray()
            peer.Answer = Function(f) If(f(1) = 1, Peer.Frame(1, 1), If(f(1) = &H14, Peer.Frame(&H14, held), Nothing))
            Dim csv As String = Path.Combine(Path.GetTempPath(), "calb" & Guid.NewGuid().ToString("N") & ".csv")
            Dim boxes As New List(Of String)
            Dim shown() As String = Nothing
            OnModal(Of frmCalb)(Sub(d)
                                    shown = {d.txtPID_SV.Text, d.txtPreampGan.Text, d.txtPreampOffset.Text, d.txtChargeGain.Text, d.txtChargeOffset.Text, d.txtVBAT_LVL.Text}
                                    ' Each button gets its own armed OK box, so the box texts are
                                    ' recorded in click order.
                                    For Each act As Action In {Sub() d.btnPID_SV.PerformClick(), Sub() d.btnPreamp.PerformClick(), Sub() d.btnCharge.PerformClick(),
                                                               Sub() d.btnVBAT_LVL.PerformClick(), Sub() d.menuAllUpdate.PerformClick()}
                                        Dim box As Func(Of String) = AnswerBox(True)
                                        act()
                                        boxes.Add(box())
                                    Next
                                    AnswerFileDialog(csv)
                                    d.menuFileSave.PerformClick()
                                    d.txtChargeGain.Text = "x"
                                    Dim bad As Func(Of String) = AnswerBox(True)
                                    d.btnCharge.PerformClick()
                                    boxes.Add(bad())
                                    AnswerFileDialog(csv)
                                    ' Reopening the saved file puts 2 back in the charge gain box
                                    ' after the bad entry.
                                    d.menuFileOpen.PerformClick()
                                    shown = shown.Concat({d.txtChargeGain.Text}).ToArray()
                                    d.Close()
                                End Sub)
            fm.menuSetupCalb.Visible = True
            fm.menuSetupCalb.PerformClick()
            Assert.Equal({"100", "1.5", "0.25", "2", "-0.5", "7", "2"}, shown)
            Assert.Equal({"更新しました", "更新しました", "更新しました", "更新しました", "更新しました", "入力値が正しくありません"}, boxes)
            Assert.Equal({"PID_SV,PreampGaiin,PreampOffset,ChargeGain,ChargeOffset,VBAT_LVL", "100,1.5,0.25,2,-0.5,7"}, File.ReadAllLines(csv))
            ' A 0x14 payload is a mask byte, then SV, four floats and the battery level; fields
            ' outside the mask are sent as zero.
            Dim f14 = Function(mask As Byte, sv As UShort, g() As Single, vbat As UShort) Peer.Frame(&H14, {mask}.Concat(BitConverter.GetBytes(sv)).Concat(g.SelectMany(Function(v) BitConverter.GetBytes(v))).Concat(BitConverter.GetBytes(vbat)).ToArray())
            ' The dialog first reads with mask 0. After that, SV goes out as mask 1, preamp as
            ' mask 2 with the first two floats, charge as mask 4 with the last two, battery as
            ' mask 8, and the all-update menu as mask 15.
            Assert.Equal(f14(0, 0, {0, 0, 0, 0}, 0), peer.NextFrame(&H14))
            Assert.Equal(f14(1, 100, {0, 0, 0, 0}, 0), peer.NextFrame(&H14))
            Assert.Equal(f14(2, 0, {1.5F, 0.25F, 0, 0}, 0), peer.NextFrame(&H14))
            Assert.Equal(f14(4, 0, {0, 0, 2.0F, -0.5F}, 0), peer.NextFrame(&H14))
            Assert.Equal(f14(8, 0, {0, 0, 0, 0}, 7), peer.NextFrame(&H14))
            Assert.Equal(f14(15, 100, {1.5F, 0.25F, 2.0F, -0.5F}, 7), peer.NextFrame(&H14))
            ' Neither the non-numeric entry, which only brings an error box, nor opening the file
            ' sends another 0x14 within 300 ms.
            Assert.Null(peer.NextFrame(&H14, 300))
        End Using
    End Sub

    <Fact>
    Sub MeasuringUnit()
        Using peer As New Peer
            ' Polls whose first payload byte is 2 get the unit as ASCII '1', which must come out
            ' as SOKUTEI_TANI 1; command 2 gets status 0.
            peer.Answer = Function(f) If(f(1) = 1 AndAlso f(4) = 2, Peer.Frame(1, 2, Asc("1")), If(f(1) = 2, Peer.Frame(2, 0), Nothing))
            Dim comm As clsCommMC30 = CommTests.Open(peer)
            Assert.True(comm.ReqResDReqFact())
            Assert.Equal(1, comm.SOKUTEI_TANI)
            ' The unit request goes out as a poll with payload 2, 0.
            Assert.Equal(Peer.Frame(1, 2, 0), peer.NextFrame(1))
            Assert.True(comm.ReqResFact(0))
            Assert.Equal(Peer.Frame(2, 0), peer.NextFrame(2))
            comm.Close()
        End Using
    End Sub
End Class
