''' <summary>
''' Opens each tool as a separate modeless window owned by the main form: every menu handler creates
''' a new instance of one spy or trace form and passes Me to Show, so each click opens a further
''' copy. The owned windows stay above the main form and close when it closes. The window spy form
''' alone takes a constructor argument, and it is given Nothing.
''' </summary>
Public Class frmMain

    Private Sub mnuTraceRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTraceRoute.Click
        Dim frm As New frmTraceRoute
        frm.Show(Me)
    End Sub

    Private Sub mnuPacketSpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPacketSpy.Click
        Dim frm As New frmPacketSpy
        frm.Show(Me)
    End Sub

    Private Sub mnuIPSpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIPSpy.Click
        Dim frm As New frmIPSpy
        frm.Show(Me)
    End Sub

    Private Sub mnuNetSpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNetSpy.Click
        Dim frm As New frmNetSpy
        frm.Show(Me)
    End Sub

    Private Sub mnuWindowSpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindowSpy.Click
        Dim frm As New frmWindowSpy(Nothing)
        frm.Show(Me)
    End Sub

    Private Sub mnuProcessSpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProcessSpy.Click
        Dim frm As New frmProcessSpy
        frm.Show(Me)
    End Sub

    Private Sub mnuWMISpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWMISpy.Click
        Dim frm As New frmWMISpy
        frm.Show(Me)
    End Sub

    Private Sub mnuDOMSpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDOMSpy.Click
        Dim frm As New frmDOMSpy
        frm.Show(Me)
    End Sub
End Class
