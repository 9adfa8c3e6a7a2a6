''' <summary>
''' Shows and edits PID gains through comm and plots streamed log batches. Load calls ReqResPID with
''' all-zero gains and shows PID_P/I/D, then attaches OnPIDLog and turns logging on. Closing turns
''' logging off and detaches the handler. comm must be set before the form loads. Each log batch is
''' marshalled to the UI thread and drawn into a fresh bitmap with three traces and their min-max
''' ranges.
''' </summary>
Public Class frmPID
    Public Property comm As clsCommMC30
    Private _sw As New Stopwatch

    Private Sub frmPID_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' If this fails, the form closes before the log handler is attached or logging is turned
        ' on.
        If (comm.ReqResPID(0.0F, 0.0F, 0.0F)) Then
            textPID_P.Text = comm.PID_P.ToString
            textPID_I.Text = comm.PID_I.ToString
            textPID_D.Text = comm.PID_D.ToString
        Else
            MessageBox.Show("通信エラーが発生しました")
            Me.Close()
            Return
        End If

        AddHandler comm.OnPIDLog, AddressOf comm_OnPIDLog
        If comm.SendPIDLog(True) = False Then
            MessageBox.Show("通信エラーが発生しました")
            Me.Close()
        End If
    End Sub

    Private Sub btnPID_Click(sender As Object, e As EventArgs) Handles btnPID.Click
        Dim p, i, d As Single

        If (Single.TryParse(textPID_P.Text, p) = False _
            OrElse Single.TryParse(textPID_I.Text, i) = False _
            OrElse Single.TryParse(textPID_D.Text, d) = False) Then
            MessageBox.Show("PID入力値が数値ではありません")
            Return
        End If

        ' After setting the typed gains, a second all-zero call refreshes PID_P/I/D, so the boxes
        ' show the values comm reports rather than the typed text. AndAlso skips the refresh if
        ' the set fails.
        If (comm.ReqResPID(p, i, d) AndAlso comm.ReqResPID(0.0F, 0.0F, 0.0F)) Then
            textPID_P.Text = comm.PID_P.ToString
            textPID_I.Text = comm.PID_I.ToString
            textPID_D.Text = comm.PID_D.ToString
            MessageBox.Show("PID値を設定しました")
        Else
            MessageBox.Show("通信エラーが発生しました")
        End If
    End Sub

    Private Sub comm_OnPIDLog(logs() As clsCommMC30.stPIDLog)
        ' Log events can arrive off the UI thread. The call is re-run through Invoke with the same
        ' array, and is dropped once the form is disposed.
        If (Me.InvokeRequired) Then
            If (Me.IsDisposed = False) Then
                Me.Invoke(New Action(Of clsCommMC30.stPIDLog())(AddressOf comm_OnPIDLog), (New Object() {logs}))
            End If
            Return
        End If

        ' The stopwatch times the gap between successive batches, shown as cycle. The first batch
        ' shows 0 ms because the watch was never started before.
        _sw.Stop()
        Dim ms = CInt(_sw.ElapsedMilliseconds)
        _sw.Reset()
        _sw.Start()

        Try
            Dim bmp = New Bitmap(picPID.Width, picPID.Height)

            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.Black)

                Dim pAD(logs.Count - 1) As Point, _
                    pPWM(logs.Count - 1) As Point, _
                    pAD2(logs.Count - 1) As Point
                ' Spreads the samples across the full width. For example, 101 logs on a 400 px box
                ' give 4 px per sample, and the last point lands at x=400.
                Dim margin = CSng((bmp.Width) / (logs.Count - 1))
                Dim minAD0 As UShort = UShort.MaxValue, _
                     maxAD0 As UShort = 0, _
                     minPWM As UShort = UShort.MaxValue, _
                     maxPWM As UShort = 0, _
                     minAD2 As UShort = UShort.MaxValue, _
                     maxAD2 As UShort = 0
                For i As Integer = 0 To logs.Count - 1
                    pAD(i).X = CInt(i * margin)
                    ' Y is flipped so that larger values sit higher. ad 0 maps to the bottom and
                    ' 65535 to the top; on a 200 px box, ad 32768 gives y≈100.
                    pAD(i).Y = CInt(bmp.Height - (logs(i).ad / UShort.MaxValue) * bmp.Height)

                    pPWM(i).X = CInt(i * margin)
                    ' mv is scaled against &HFFF (4095), not the 16-bit range, so mv 4095 reaches
                    ' the top edge.
                    pPWM(i).Y = CInt(bmp.Height - (logs(i).mv / &HFFF) * bmp.Height)

                    pAD2(i).X = CInt(i * margin)
                    pAD2(i).Y = CInt(bmp.Height - (logs(i).meas / UShort.MaxValue) * bmp.Height)

                    ' The minimums start at UShort.MaxValue and the maximums at 0, so the first
                    ' sample sets both.
                    minAD0 = If(minAD0 > logs(i).ad, logs(i).ad, minAD0)
                    maxAD0 = If(maxAD0 < logs(i).ad, logs(i).ad, maxAD0)
                    minPWM = If(minPWM > logs(i).mv, logs(i).mv, minPWM)
                    maxPWM = If(maxPWM < logs(i).mv, logs(i).mv, maxPWM)
                    minAD2 = If(minAD2 > logs(i).meas, logs(i).meas, minAD2)
                    maxAD2 = If(maxAD2 < logs(i).meas, logs(i).meas, maxAD2)
                Next

                g.DrawLines(Pens.Cyan, pAD)
                g.DrawLines(Pens.Red, pPWM)
                g.DrawLines(Pens.Yellow, pAD2)
                g.DrawString(String.Format("cycle: {0}ms", ms), Me.Font, Brushes.White, 0.0F, 0.0F)
                g.DrawString(String.Format("AD0: {0} - {1} ({2})", minAD0, maxAD0, maxAD0 - minAD0), _
                             Me.Font, Brushes.Cyan, 10.0F, 10.0F)
                g.DrawString(String.Format("PWM: {0} - {1} ({2})", minPWM, maxPWM, maxPWM - minPWM), _
                             Me.Font, Brushes.Red, 10.0F, 20.0F)
                g.DrawString(String.Format("AD1: {0} - {1} ({2})", minAD2, maxAD2, maxAD2 - minAD2), _
                             Me.Font, Brushes.Yellow, 10.0F, 30.0F)
            End Using  'Graphics
            ' The previous batch's bitmap is released as this one replaces it.
            If picPID.Image IsNot Nothing Then picPID.Image.Dispose()
            picPID.Image = bmp
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmPID_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stops the log stream and detaches the handler, so a closed form receives no further
        ' batches.
        comm.SendPIDLog(False)
        RemoveHandler comm.OnPIDLog, AddressOf comm_OnPIDLog
    End Sub

End Class
