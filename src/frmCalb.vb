' Shows and edits six calibration values of a device reached through comm. On load it sends a get
' request and copies the returned values into the text boxes. Each button parses its group's boxes
' and sends a set request, and the all-update menu sends all six values in one request. The file
' menus save and reload the boxes as a two-line Shift_JIS CSV (header, then data) without
' contacting the device.
Imports System.IO
Imports System.Text

Public Class frmCalb

#Region "メンバー"

    Private _comm As clsCommMC30

    ''' <summary>
    ''' Must be set before the form is shown, because Load dereferences it at once and a Nothing
    ''' value would throw a NullReferenceException.
    ''' </summary>
    Public Property comm() As clsCommMC30
        Get
            Return _comm
        End Get
        Set(ByVal value As clsCommMC30)
            _comm = value
        End Set
    End Property
#End Region

#Region "イベント"

    Private Sub frmCalb_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The get request carries zeros in every value slot. If it fails, the form closes before
        ' any text box is filled.
        If Not comm.ReqResCALB(clsCommMC30.CALIB_GET, 0, 0, 0, 0, 0, 0) Then
            MessageBox.Show("通信エラーが発生しました")
            Me.Close()
            Exit Sub
        End If

        ' The CALB_ properties are read only after the request succeeded. ToString uses the
        ' current culture, which matches the TryParse calls that later read the boxes back.
        txtPID_SV.Text = comm.CALB_PID_SV.ToString
        txtPreampGan.Text = comm.CALB_PREAMP_GAIN.ToString
        txtPreampOffset.Text = comm.CALB_PREAMP_OFFSET.ToString
        txtChargeGain.Text = comm.CALB_CHARGE_GAIN.ToString
        txtChargeOffset.Text = comm.CALB_CHARGE_OFFSET.ToString
        txtVBAT_LVL.Text = comm.CALB_VBAT_LVL.ToString
    End Sub
    Private Sub btnPID_SV_Click(sender As System.Object, e As System.EventArgs) Handles btnPID_SV.Click
        Dim v As UInt16

        ' UInt16.TryParse accepts only whole numbers from 0 to 65535. Input such as -1, 70000 or
        ' 1.5 shows the invalid-input message and nothing is sent.
        If UInt16.TryParse(txtPID_SV.Text, v) Then
            ' The first argument picks the group by its CALIB_SET_ flag, and all four flags update
            ' every group at once. Slots of the other groups are passed as 0.
            If comm.ReqResCALB(clsCommMC30.CALIB_SET_SV, v, 0, 0, 0, 0, 0) Then
                MessageBox.Show("更新しました")
            Else
                MessageBox.Show("通信エラーが発生しました")
            End If
        Else
            MessageBox.Show("入力値が正しくありません")
        End If
    End Sub

    Private Sub btnPreamp_Click(sender As System.Object, e As System.EventArgs) Handles btnPreamp.Click
        Dim gain As Single
        Dim offset As Single

        ' AndAlso stops at the first failed parse, so the request is sent only when both boxes
        ' hold valid numbers.
        If Single.TryParse(txtPreampGan.Text, gain) AndAlso _
            Single.TryParse(txtPreampOffset.Text, offset) Then
            If comm.ReqResCALB(clsCommMC30.CALIB_SET_PREAMP, 0, gain, offset, 0, 0, 0) Then
                MessageBox.Show("更新しました")
            Else
                MessageBox.Show("通信エラーが発生しました")
            End If
        Else
            MessageBox.Show("入力値が正しくありません")
        End If
    End Sub

    Private Sub btnCharge_Click(sender As System.Object, e As System.EventArgs) Handles btnCharge.Click
        Dim gain As Single
        Dim offset As Single

        If Single.TryParse(txtChargeGain.Text, gain) AndAlso _
            Single.TryParse(txtChargeOffset.Text, offset) Then
            ' Charge gain and offset take the fourth and fifth value slots, the same positions the
            ' all-update call uses for them.
            If comm.ReqResCALB(clsCommMC30.CALIB_SET_CHARGE, 0, 0, 0, gain, offset, 0) Then
                MessageBox.Show("更新しました")
            Else
                MessageBox.Show("通信エラーが発生しました")
            End If
        Else
            MessageBox.Show("入力値が正しくありません")
        End If
    End Sub

    Private Sub btnVBAT_LVL_Click(sender As System.Object, e As System.EventArgs) Handles btnVBAT_LVL.Click
        Dim v As UInt16

        If UInt16.TryParse(txtVBAT_LVL.Text, v) Then
            ' The battery level goes in the last slot and is limited to 0 to 65535 like the PID
            ' value.
            If comm.ReqResCALB(clsCommMC30.CALIB_SET_VBAT, 0, 0, 0, 0, 0, v) Then
                MessageBox.Show("更新しました")
            Else
                MessageBox.Show("通信エラーが発生しました")
            End If
        Else
            MessageBox.Show("入力値が正しくありません")
        End If
    End Sub

    Private Sub menuFileOpen_Click(sender As System.Object, e As System.EventArgs) Handles menuFileOpen.Click
        Dim d As New OpenFileDialog

        d.Filter = "Calibration File(*.csv)|*.csv|All Files(*.*)|*.*"
        If d.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim ss() As String

            Try
                ' Reading and splitting sit inside Try. A file with no data line makes ReadLine
                ' return Nothing, so Split throws and the read-failure message appears.
                Using sr As New StreamReader(d.FileName, Encoding.GetEncoding("shift_jis"))
                    '1行目：ヘッダ
                    sr.ReadLine()
                    '2行目：データ
                    ss = (sr.ReadLine()).Split(","c)

                    ' A row with fewer than six fields fails partway, and boxes already assigned
                    ' keep their new text. Fields after the sixth are ignored. Text is loaded
                    ' unchecked and only validated when sent.
                    txtPID_SV.Text = ss(0)
                    txtPreampGan.Text = ss(1)
                    txtPreampOffset.Text = ss(2)
                    txtChargeGain.Text = ss(3)
                    txtChargeOffset.Text = ss(4)
                    txtVBAT_LVL.Text = ss(5)
                End Using
            Catch ex As Exception
                MessageBox.Show("ファイルの読み込みに失敗しました")
            End Try
        End If
    End Sub

    Private Sub menuFileSave_Click(sender As System.Object, e As System.EventArgs) Handles menuFileSave.Click
        Dim d As New SaveFileDialog

        d.Filter = "Calibration File(*.csv)|*.csv|All Files(*.*)|*.*"
        If d.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                ' False overwrites an existing file rather than appending. The raw box text is
                ' written unparsed and unquoted, in the column order the open menu reads back.
                Using sw As New StreamWriter(d.FileName, False, Encoding.GetEncoding("shift_jis"))
                    Dim s As String

                    sw.WriteLine("PID_SV,PreampGaiin,PreampOffset,ChargeGain,ChargeOffset,VBAT_LVL")
                    s = ""
                    s &= txtPID_SV.Text & ","
                    s &= txtPreampGan.Text & ","
                    s &= txtPreampOffset.Text & ","
                    s &= txtChargeGain.Text & ","
                    s &= txtChargeOffset.Text & ","
                    s &= txtVBAT_LVL.Text
                    sw.WriteLine(s)
                End Using
            Catch ex As Exception
                MessageBox.Show("ファイルの書き込みに失敗しました")
            End Try

        End If
    End Sub

    Private Sub menuAllUpdate_Click(sender As System.Object, e As System.EventArgs) Handles menuAllUpdate.Click
        Dim vID As UInt16
        Dim vPreAmpGain As Single
        Dim vPreAmpOffset As Single
        Dim vChargeGain As Single
        Dim vChargeOffset As Single
        Dim vVBAT_LVL As UInt16

        ' All six boxes must parse before anything is sent. One bad value, such as 1.5 in the PID
        ' box, blocks the whole update.
        If UInt16.TryParse(txtPID_SV.Text, vID) AndAlso _
            Single.TryParse(txtPreampGan.Text, vPreAmpGain) AndAlso _
            Single.TryParse(txtPreampOffset.Text, vPreAmpOffset) AndAlso _
            Single.TryParse(txtChargeGain.Text, vChargeGain) AndAlso _
            Single.TryParse(txtChargeOffset.Text, vChargeOffset) AndAlso _
            UInt16.TryParse(txtVBAT_LVL.Text, vVBAT_LVL) Then
            If comm.ReqResCALB(clsCommMC30.CALIB_SET_SV Or clsCommMC30.CALIB_SET_PREAMP Or _
                               clsCommMC30.CALIB_SET_CHARGE Or clsCommMC30.CALIB_SET_VBAT, _
                               vID, vPreAmpGain, vPreAmpOffset, _
                               vChargeGain, vChargeOffset, vVBAT_LVL) Then
                MessageBox.Show("更新しました")
            Else
                MessageBox.Show("通信エラーが発生しました")
            End If
        Else
            MessageBox.Show("入力値が正しくありません")
        End If
    End Sub
#End Region

End Class
