''' <summary>
''' Lets the user view and change the setup values held by comm, which must be assigned before the
''' form loads. On load it requests the current setup with ReqResDReqSetup and shows each numeric
''' field as a pair of radio buttons; if that request fails it reports a communication error and
''' closes. The setup button turns the checked buttons back into numbers and sends them with
''' ReqUserSetup, closing only when the send succeeds.
''' </summary>
Public Class frmUserSetup
    Public Property comm As clsCommMC30

    Private Sub frmUserSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If comm.ReqResDReqSetup Then
            ' A value other than the two listed leaves both buttons unchecked, so saving then
            ' sends the second option's value; for example, SOKUTEI_TYPE 2 is sent back as 1.
            Me.radioSOKUTEI_TYPE0.Checked = comm.SOKUTEI_TYPE = 0
            Me.radioSOKUTEI_TYPE1.Checked = comm.SOKUTEI_TYPE = 1

            Me.radioSOKUTEI_PARA_A1.Checked = comm.SOKUTEI_PARA_A = 1
            Me.radioSOKUTEI_PARA_A2.Checked = comm.SOKUTEI_PARA_A = 2

            Me.radioSOKUTEI_PARA_V0.Checked = comm.SOKUTEI_PARA_V = 0
            Me.radioSOKUTEI_PARA_V1.Checked = comm.SOKUTEI_PARA_V = 1


            Me.radioSOKUTEI_MODE0.Checked = comm.SOKUTEI_MODE = 0
            Me.radioSOKUTEI_MODE1.Checked = comm.SOKUTEI_MODE = 1

            Me.radioPC_LINK0.Checked = comm.PC_LINK = 0
            Me.radioPC_LINK1.Checked = comm.PC_LINK = 1

            ' The pairing is reversed here: the first button stands for 1 and the second for 0,
            ' and btnSetup maps them back the same way.
            Me.radioAUTO_PWOFF0.Checked = comm.AUTO_PWOFF = 1
            Me.radioAUTO_PWOFF1.Checked = comm.AUTO_PWOFF = 0

            Me.radioLCD_BL0.Checked = comm.LCD_BL = 0
            Me.radioLCD_BL1.Checked = comm.LCD_BL = 1
        Else
            MessageBox.Show("通信エラーが発生しました")
            Me.Close()
            Exit Sub
        End If


    End Sub

    Private Sub btnSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetup.Click

        ' The arguments pass PC_LINK before SOKUTEI_MODE, which differs from the order the load
        ' handler reads them in.
        If comm.ReqUserSetup( _
                            If(Me.radioSOKUTEI_TYPE0.Checked, 0, 1), _
                            If(Me.radioSOKUTEI_PARA_A1.Checked, 1, 2), _
                            If(Me.radioSOKUTEI_PARA_V0.Checked, 0, 1), _
                            If(Me.radioPC_LINK0.Checked, 0, 1), _
                            If(Me.radioSOKUTEI_MODE0.Checked, 0, 1), _
                            If(Me.radioAUTO_PWOFF0.Checked, 1, 0), _
                            If(Me.radioLCD_BL0.Checked, 0, 1) _
                            ) Then
            MessageBox.Show("設定を更新しました")
            Me.Close()
        Else
            MessageBox.Show("通信エラーが発生しました")
        End If

    End Sub

End Class
