Public Class ProgressBar

    ' The long loops that drive this window run on the UI thread, so it repaints itself
    ' whenever its caption, size, visibility or bar changes.
    Private Sub ProgressBar_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged, Me.SizeChanged, Me.VisibleChanged
        Me.Refresh()
    End Sub

    Private Sub ProgressBar1_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgressBar1.LocationChanged
        Me.Refresh()
    End Sub

    ' A new Value, Maximum or Step invalidates the bar; it is painted at once.
    Private Sub ProgressBar1_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles ProgressBar1.Invalidated
        ProgressBar1.Update()
    End Sub

End Class
