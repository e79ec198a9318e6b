Public Class frmWait
    Private Sub frmWait_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancels every close request, including Close from code, so hide it instead.
        e.Cancel = True
    End Sub
End Class
