Imports javaSpy

Public Class TraceRouteTests
    Implements IDisposable

    Private ReadOnly main As frmMain = CType(MainForm(), frmMain)

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub MainFormOpensTraceRoute()
        Dim frm As frmTraceRoute = OpenFromMenu(Of frmTraceRoute)(main.mnuTraceRoute)
        ' The menu opens Trace Route as a form owned by the main window.
        Assert.Same(main, frm.Owner)
    End Sub

    <Fact>
    Public Sub TraceToLoopbackListsOneHop()
        Dim frm As frmTraceRoute = OpenFromMenu(Of frmTraceRoute)(main.mnuTraceRoute)
        frm.txtIP.Text = "127.0.0.1"
        frm.btnTraceRoute.PerformClick()
        ' The trace runs while the test pumps messages; the status gains "Ready;" only when the
        ' trace ends.
        Assert.True(WaitFor(Function() frm.lblStatus.Text.StartsWith("Ready;")))
        Assert.Equal("Ready; found 1 node(s)", frm.lblStatus.Text)
        Dim hop As ListViewItem = frm.lvTraceRoute.Items(0)
        Assert.Equal("1", hop.Text)
        ' Loopback is reached in one hop, so the first row is the target itself.
        Assert.Equal("127.0.0.1", hop.SubItems(1).Text)
        Assert.EndsWith(" ms", hop.SubItems(3).Text)
        Assert.True(frm.btnTraceRoute.Enabled)
        hop.Selected = True
        frm.mnuPopupCopy.PerformClick()
        ' Copy puts the selected row's columns on the clipboard, joined with tabs.
        Assert.Equal(String.Join(vbTab, hop.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text)), Clipboard.GetText)
    End Sub

    <Fact>
    Public Sub EmptyAddressIsRefused()
        Dim frm As frmTraceRoute = OpenFromMenu(Of frmTraceRoute)(main.mnuTraceRoute)
        ' An address of only spaces counts as empty: a message is shown and the form stays ready
        ' for input.
        frm.txtIP.Text = "  "
        Dim texts As List(Of String) = DialogsOf(Sub() frm.btnTraceRoute.PerformClick())
        Assert.Equal({"Please enter the ip or hostname to trace."}, texts)
        Assert.Equal("Ready", frm.lblStatus.Text)
        Assert.True(frm.txtIP.Enabled)
    End Sub
End Class
