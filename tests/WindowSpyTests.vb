Imports javaSpy

Public Class WindowSpyTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own main form; Dispose closes every form the test opened.
    ''' </summary>
    Private ReadOnly main As frmMain = CType(MainForm(), frmMain)

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    Private Function OpenSpy() As frmWindowSpy
        Return OpenFromMenu(Of frmWindowSpy)(main.mnuWindowSpy)
    End Function

    ''' <summary>Selects the node of a window, as a right-click on it does.</summary>
    Private Shared Function SelectWindow(ByVal spy As frmWindowSpy, ByVal window As Control) As TreeNode
        ' Nodes are keyed by window handle, and Find searches every level for the one match.
        Dim node As TreeNode = spy.tvSpy.Nodes.Find(window.Handle.ToInt32.ToString, True).Single
        spy.tvSpy.SelectedNode = node
        Return node
    End Function

    ''' <summary>
    ''' The state a form was last set to. With no window manager under Xvfb, X never reports a
    ''' maximized or minimized state back, so WindowState would read Normal.
    ''' </summary>
    Private Shared Function RequestedState(ByVal frm As Form) As FormWindowState
        Return CType(GetType(Form).GetField("window_state", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), FormWindowState)
    End Function

    <Fact>
    Public Sub ListsTheProgramsWindowsWithCounts()
        Dim spy As frmWindowSpy = OpenSpy()
        ' The node's text shows the handle, the quoted window text and the class name.
        Dim mainNode As TreeNode = spy.tvSpy.Nodes(main.Handle.ToInt32.ToString)
        Assert.Equal(FormatHandle(main.Handle.ToInt32) & " ""javaSpy"" frmMain", mainNode.Text)
        Assert.Contains(mainNode.Nodes.Cast(Of TreeNode), Function(n) n.Text.EndsWith(" MenuStrip"))
        ' The spy lists its own window among the top-level nodes.
        Assert.Contains(spy.tvSpy.Nodes.Cast(Of TreeNode), Function(n) n.Text.EndsWith("""javaSpy :: Window Spy"" frmWindowSpy"))
        Dim total As Integer = AllNodes(spy.tvSpy.Nodes).Count
        ' The status counts top-level nodes against every node at any depth, as AllNodes walks the
        ' whole tree.
        Assert.Equal(spy.tvSpy.Nodes.Count & " top level windows out of " & total & " windows found", spy.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub FindAndF3MoveThroughMatches()
        OpenFromMenu(Of frmTraceRoute)(main.mnuTraceRoute)
        Dim spy As frmWindowSpy = OpenSpy()
        ' The search starts from the first top-level node.
        spy.tvSpy.SelectedNode = spy.tvSpy.Nodes(0)
        ' The search skips the selected main window; F3 goes on among the found node's siblings.
        Assert.Equal({"Enter the text to find:"}, DialogsOf(Sub() spy.lblFind.PerformClick(), "Strip"))
        Assert.EndsWith(" StatusStrip", spy.tvSpy.SelectedNode.Text)
        ' F3 arrives as a raised OnKeyUp and repeats the last search without a prompt, so no
        ' dialog is shown.
        Assert.Empty(DialogsOf(Sub() Raise(spy.tvSpy, "OnKeyUp", New KeyEventArgs(Keys.F3))))
        Assert.EndsWith(" ToolStrip", spy.tvSpy.SelectedNode.Text)
        Assert.Equal({"Enter the text to find:", "Cannot find ""no such window"""}, DialogsOf(Sub() spy.lblFind.PerformClick(), "no such window"))
    End Sub

    <Fact>
    Public Sub PopupDrivesAnotherWindow()
        Dim trace As frmTraceRoute = OpenFromMenu(Of frmTraceRoute)(main.mnuTraceRoute)
        Dim spy As frmWindowSpy = OpenSpy()
        ' Each popup command below acts on the window of this selected node, here Trace Route.
        SelectWindow(spy, trace)
        spy.mnuHideWindow.PerformClick()
        ' Hide and Show change the window's visibility at once, with no messages pumped.
        Assert.False(trace.Visible)
        spy.mnuShowWindow.PerformClick()
        Assert.True(trace.Visible)
        spy.mnuHideWindow.PerformClick()
        ' Restore also brings a hidden window back into view.
        spy.mnuRestoreWindow.PerformClick()
        Assert.True(trace.Visible)
        spy.mnuDisableWindow.PerformClick()
        Assert.False(trace.Enabled)
        spy.mnuEnableWindow.PerformClick()
        Assert.True(trace.Enabled)
        ' State changes are checked through RequestedState, since WindowState would still read
        ' Normal.
        spy.mnuMaximized.PerformClick()
        Assert.Equal(FormWindowState.Maximized, RequestedState(trace))
        spy.mnuMinimized.PerformClick()
        Assert.Equal(FormWindowState.Minimized, RequestedState(trace))
        spy.mnuNormal.PerformClick()
        Assert.Equal(FormWindowState.Normal, RequestedState(trace))
        spy.mnuTopTrue.PerformClick()
        Assert.True(trace.TopMost)
        spy.mnuTopFalse.PerformClick()
        Assert.False(trace.TopMost)
        ' The unloaded window may need message pumping before it is disposed, so the test waits up
        ' to five seconds.
        spy.mnuUnload.PerformClick()
        Assert.True(WaitFor(Function() trace.IsDisposed, 5))
    End Sub

    <Fact>
    Public Sub NormalGivesAMaximizedWindowItsEarlierSize()
        Dim trace As frmTraceRoute = OpenFromMenu(Of frmTraceRoute)(main.mnuTraceRoute)
        ' These are the bounds before maximizing, which Normal must give back.
        Dim earlier As Rectangle = trace.Bounds
        Dim spy As frmWindowSpy = OpenSpy()
        SelectWindow(spy, trace)
        spy.mnuMaximized.PerformClick()
        ' Under Xvfb no window manager fills the screen, so the test does as one would.
        trace.Bounds = Screen.PrimaryScreen.Bounds
        spy.mnuNormal.PerformClick()
        ' Normal restores the earlier bounds, which may only appear after messages are pumped.
        Assert.True(WaitFor(Function() trace.Bounds = earlier, 5))
    End Sub

    <Fact>
    Public Sub RightClickSelectsTheNodeBeforeThePopupReadsIt()
        Dim trace As frmTraceRoute = OpenFromMenu(Of frmTraceRoute)(main.mnuTraceRoute)
        Dim spy As frmWindowSpy = OpenSpy()
        Dim mainNode As TreeNode = spy.tvSpy.Nodes(main.Handle.ToInt32.ToString)
        SelectWindow(spy, trace)
        ' Opened with Trace Route selected, the popup disables Menu Spy.
        spy.menuPopup.Show(spy.tvSpy, Point.Empty)
        spy.menuPopup.Close()
        Assert.False(spy.mnuMenuSpy.Enabled)
        ' Mono opens the popup on the right button's release, before NodeMouseClick.
        Dim at As Point = New Point(mainNode.Bounds.X + 2, mainNode.Bounds.Y + 2)
        ' A right-button press two pixels inside the main node must select it before the popup
        ' shows.
        Raise(spy.tvSpy, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, at.X, at.Y, 0))
        spy.menuPopup.Show(spy.tvSpy, at)
        Assert.Same(mainNode, spy.tvSpy.SelectedNode)
        ' Menu Spy is enabled again once the main window's node is selected when the popup opens.
        Assert.True(spy.mnuMenuSpy.Enabled)
    End Sub

    <Fact>
    Public Sub ClosingTheSpiesLeavesTheProgramRunning()
        Dim spy As frmWindowSpy = OpenSpy()
        Dim processes As frmProcessSpy = OpenFromMenu(Of frmProcessSpy)(main.mnuProcessSpy)
        ' Both spy forms are closed in turn, each with its tree focused and a node selected.
        For Each tree As TreeView In {spy.tvSpy, processes.tvSpy}
            Dim frm As Form = tree.FindForm
            frm.Activate()
            tree.Focus()
            ' Focus is waited for so that the tree holds it when its form closes.
            WaitFor(Function() tree.Focused, 5)
            tree.SelectedNode = tree.Nodes(0)
            frm.Close()
            ' Messages are pumped for a second so that the close completes before the checks.
            WaitFor(Function() False, 1)
            Assert.True(frm.IsDisposed)
            ' Closing a spy must dispose only that form, never the main window.
            Assert.True(main.Visible AndAlso Not main.IsDisposed)
        Next
    End Sub

    <Fact>
    Public Sub ClickPressesAButton()
        Dim ipSpy As frmIPSpy = OpenFromMenu(Of frmIPSpy)(main.mnuIPSpy)
        Dim spy As frmWindowSpy = OpenSpy()
        ' The IP Spy's client command button has no host or port entered, so any press of it
        ' reports the same error.
        SelectWindow(spy, ipSpy.btnClientCmd)
        ' The first click command presses the button, as the error box it raises shows.
        Assert.Equal({"Error: Please enter the host or port."}, DialogsOf(Sub() spy.mnuClick0.PerformClick()))
        Assert.Equal({"Error: Please enter the host or port."}, DialogsOf(Sub()
                                                                              ' Running these two items in a row produces exactly
                                                                              ' one error box.
                                                                              spy.mnuClick2.PerformClick()
                                                                              spy.mnuClick1.PerformClick()
                                                                          End Sub))
    End Sub

    <Fact>
    Public Sub ReloadRebuildsABranch()
        Dim spy As frmWindowSpy = OpenSpy()
        Dim node As TreeNode = SelectWindow(spy, main)
        ' The label is added after the tree was built, so the node lacks it until Reload.
        Dim added As New Label With {.Text = "added later"}
        main.Controls.Add(added)
        Assert.DoesNotContain(node.Nodes.Cast(Of TreeNode), Function(n) n.Text.Contains("""added later"" Label"))
        ' Reload rebuilds the selected branch from the live windows.
        spy.mnuReload.PerformClick()
        Assert.Contains(node.Nodes.Cast(Of TreeNode), Function(n) n.Text.Contains("""added later"" Label"))
    End Sub

    <Fact>
    Public Sub ProcessSpyOpensAtTheWindow()
        Dim spy As frmWindowSpy = OpenSpy()
        SelectWindow(spy, main)
        ' Process Spy opens with the selected window's node selected, keyed by its handle.
        spy.mnuProcessSpy.PerformClick()
        Dim processes As frmProcessSpy = Application.OpenForms.OfType(Of frmProcessSpy).Single
        Assert.Equal(main.Handle.ToInt32.ToString, processes.tvSpy.SelectedNode.Name)
    End Sub

    <Fact>
    Public Sub MenuSpyShowsTheMainMenu()
        Dim spy As frmWindowSpy = OpenSpy()
        SelectWindow(spy, main)
        spy.mnuMenuSpy.PerformClick()
        Dim menu As frmMenuSpy = Application.OpenForms.OfType(Of frmMenuSpy).Single
        ' The menu spy's title ends with the formatted handle of the window it reads.
        Assert.Equal("javaSpy :: Menu Spy :: " & FormatHandle(main.Handle.ToInt32), menu.Text)
        Dim items As String() = menu.tvMenu.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
        Assert.Equal(main.mnuMain.Items.Count, items.Length)
        ' Each top-level menu entry is listed with its text and its 1-based position in
        ' parentheses, so the first entry ends in "(1)".
        Assert.Equal("&Window Spy (1)", items(0))
        Assert.Contains("&Trace Route (" & (main.mnuMain.Items.IndexOf(main.mnuTraceRoute) + 1) & ")", items)
    End Sub

    <Fact>
    Public Sub PropertiesShowTheWindowAndLinkItsProcess()
        Dim spy As frmWindowSpy = OpenSpy()
        SelectWindow(spy, main)
        spy.mnuProperties.PerformClick()
        Dim props As frmWindowProps = Application.OpenForms.OfType(Of frmWindowProps).Single
        ' The properties are turned into a name-to-value map keyed by the first column's text.
        Dim values As Dictionary(Of String, String) = props.lvProps.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text, Function(i) i.SubItems(1).Text)
        Assert.Equal(FormatHandle(main.Handle.ToInt32), values("Handle"))
        Assert.Equal("javaSpy", values("Text"))
        Assert.Equal("frmMain", values("Class"))
        ' A top-level window reports a zero parent handle.
        Assert.Equal("00000000", values("Parent"))
        Assert.Equal("True", values("Visible"))
        ' The rectangle ends with the width and height, as "W x H".
        Assert.EndsWith(main.Width & " x " & main.Height, values("Rectangle"))
        Assert.Equal(FormatHandle(Diagnostics.Process.GetCurrentProcess.Id), props.linkProcessId.Text)
        ' The process link opens Process Properties with the process id in its title. The thread
        ' link opens Thread Properties for the same thread.
        Raise(props.linkProcessId, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(props.linkProcessId.Links(0)))
        Dim processProps As frmProcessProps = Application.OpenForms.OfType(Of frmProcessProps).Single
        Assert.EndsWith(FormatHandle(Diagnostics.Process.GetCurrentProcess.Id), processProps.Text)
        Raise(props.linkThreadId, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(props.linkThreadId.Links(0)))
        Assert.Equal(props.linkThreadId.Text, Application.OpenForms.OfType(Of frmThreadProps).Single.linkThreadId.Text)
    End Sub

    <Fact>
    Public Sub EditDialogCutsCopiesAndPastesThroughMessages()
        ' Cutting "hello " leaves "world"; pasting at 5 gives "worldhello "; copying "world" and
        ' pasting it at the end gives "worldhello world".
        Dim dialog As New clsEditDialog(main) With {.InputText = "hello world"}
        Dim edit As frmEditDialog = Nothing
        Dim found As List(Of String) = Nothing
        ' The edit dialog is modal, so the whole edit runs inside the answer while DialogsOf keeps
        ' the dialog open.
        DialogsOf(Sub() dialog.Show("Edit"), answer:=Sub(box)
                                                           edit = CType(box, frmEditDialog)
                                                           edit.txtEdit.Select(0, 6)
                                                           edit.btnCut.PerformClick()
                                                           edit.txtEdit.Select(5, 0)
                                                           edit.btnPaste.PerformClick()
                                                           edit.txtEdit.Select(0, 5)
                                                           edit.btnCopy.PerformClick()
                                                           edit.txtEdit.Select(edit.txtEdit.TextLength, 0)
                                                           edit.btnPaste.PerformClick()
                                                           edit.txtEdit.Select(0, 0)
                                                           ' DialogsOf nests here to answer the find prompt
                                                           ' that the modal edit dialog opens.
                                                           found = DialogsOf(Sub() edit.btnFind.PerformClick(), "hello")
                                                           ' Searching from the caret at 0, "hello" is first
                                                           ' found at index 5.
                                                           Assert.Equal(5, edit.txtEdit.SelectionStart)
                                                           ' Save closes the dialog and hands the text to
                                                           ' OutputText, while Aborted stays False.
                                                           edit.btnSave.PerformClick()
                                                       End Sub)
        Assert.Equal({"Enter the text to find:"}, found)
        Assert.Equal("worldhello world", dialog.OutputText)
        Assert.False(dialog.Aborted)
    End Sub

    <Fact>
    Public Sub EditDialogShowsTheCaretsLineAndColumn()
        Dim dialog As New clsEditDialog(main) With {.InputText = "first line" & vbCrLf & "second line"}
        Dim positions As New List(Of String)
        DialogsOf(Sub() dialog.Show("Edit"), answer:=Sub(box)
                                                           Dim edit As frmEditDialog = CType(box, frmEditDialog)
                                                           For Each caret As Integer In {0, edit.txtEdit.Text.IndexOf("second") + 2}
                                                               edit.txtEdit.Select(caret, 0)
                                                               ' The label updates on key-up, so OnKeyUp is raised
                                                               ' after each caret move.
                                                               Raise(edit.txtEdit, "OnKeyUp", New KeyEventArgs(Keys.Right))
                                                               positions.Add(edit.lblInfo.Text)
                                                           Next
                                                           edit.btnCancel.PerformClick()
                                                       End Sub)
        Assert.Equal({"   Ln 1, Col 1", "   Ln 2, Col 3"}, positions)
    End Sub
End Class
