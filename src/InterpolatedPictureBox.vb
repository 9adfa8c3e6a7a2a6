''' <summary>
''' A PictureBox that sets the chosen interpolation mode on the paint Graphics before the base class
''' draws, so a stretched or zoomed image is resampled with that mode.
''' </summary>
Class InterpolatedPictureBox
    Inherits PictureBox
    Private _interpolation As Drawing2D.InterpolationMode = Drawing2D.InterpolationMode.Default
    Public Property interpolation As Drawing2D.InterpolationMode
        Set(value As Drawing2D.InterpolationMode)
            ' Graphics rejects Invalid as an interpolation mode, so it falls back to Default.
            If (value = System.Drawing.Drawing2D.InterpolationMode.Invalid) Then
                value = System.Drawing.Drawing2D.InterpolationMode.Default
            End If
            _interpolation = value
            ' Repaints at once so the new mode shows.
            Invalidate()
        End Set
        Get
            Return _interpolation
        End Get
    End Property
    Protected Overrides Sub OnPaint(pe As System.Windows.Forms.PaintEventArgs)
        pe.Graphics.InterpolationMode = _interpolation
        MyBase.OnPaint(pe)
    End Sub
End Class
