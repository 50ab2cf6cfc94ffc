Public Class frmMain

    Private Sub mnuTraceRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTraceRoute.Click
        Dim frm As New frmTraceRoute
        frm.Show(Me)
    End Sub
End Class
