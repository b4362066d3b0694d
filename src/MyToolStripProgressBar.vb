Namespace usercontrol

    ''' <summary>
    ''' The progress bar of the status strip, with its Text painted over the bar.
    ''' </summary>
    Public Class MyToolStripProgressBar
        Inherits ToolStripProgressBar

        Public Sub New()
            AddHandler Me.ProgressBar.Paint, AddressOf PaintText
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Me.ProgressBar.Invalidate()
        End Sub

        Private Sub PaintText(sender As Object, e As PaintEventArgs)
            If String.IsNullOrEmpty(Me.Text) Then Exit Sub
            TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, Me.ProgressBar.ClientRectangle, Me.ForeColor,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub

    End Class

End Namespace
