''' <summary>
''' Shows every top-level window and its descendant windows as a tree, and lets the user act on the
''' window behind a node. Loading starts clsWindowObject.BeginWindowEnum with windowEnumFunc, which
''' adds a root node for each window and starts a child enumeration into windowEnumChildFunc. That
''' function adds direct children and hands each one to windowFindWindowEnum, which walks the deeper
''' levels through first-child and next-sibling links. Each node's key is its handle text and its
''' Tag is its clsWindowObject, which the context menu handlers read from the selected node. The
''' counters filled during the load are shown once the form first appears, and text search walks the
''' tree onward from the current selection.
''' </summary>
Public Class frmAdvanced

    ''' <summary>
    ''' Window whose node is selected and scrolled into view as soon as it is added; when Nothing,
    ''' no node is preselected.
    ''' </summary>
    Private _parentWindow As clsWindowObject = Nothing          'parent window
    ''' <summary>
    ''' Incremented only by windowEnumFunc, once for each root node.
    ''' </summary>
    Private _intTopLevel As Integer = 0                         'count top level windows
    ''' <summary>
    ''' Incremented once for each node added by any of the three tree builders, so a Reload adds to
    ''' it again.
    ''' </summary>
    Private _intTotal As Integer = 0                            'count total windows

    Public Sub New(ByVal parentWindow As clsWindowObject)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _parentWindow = parentWindow
    End Sub

    ''' <summary>
    ''' Callback for each top-level window. It adds a root node keyed by the handle text so
    ''' windowEnumChildFunc can find it by key, marks visibility, preselects the parent window's
    ''' node, counts the node and then starts the child enumeration for this window before
    ''' returning.
    ''' </summary>
    Public Function windowEnumFunc(ByVal thisWindow As clsWindowObject) As Integer
        'add the node
        Dim nodeChild As TreeNode = tvSpy.Nodes.Add(thisWindow.hWnd.ToString, _displayText(thisWindow))
        nodeChild.ContextMenuStrip = menuPopup
        nodeChild.Tag = thisWindow

        'set image to visible status of window
        If thisWindow.Visible Then
            ' State image 0 marks a visible window and 1 a hidden one; all three builders use the
            ' same mapping.
            nodeChild.StateImageIndex = 0
        Else
            nodeChild.StateImageIndex = 1
        End If

        'highlight node if it's the parent
        If Not _parentWindow Is Nothing Then
            If _parentWindow.hWnd = thisWindow.hWnd Then
                nodeChild.EnsureVisible()
                tvSpy.SelectedNode = nodeChild
            End If
        End If

        'increment counters
        _intTopLevel += 1
        _intTotal += 1

        'begin enumerating child windows for this window
        clsWindowObject.BeginChildWindowEnum(thisWindow.hWnd, New clsWindowObject.EnumCallbackProc(AddressOf windowEnumChildFunc))

        Return 1
    End Function

    Public Function windowEnumChildFunc(ByVal thisWindow As clsWindowObject) As Integer
        ' The string indexer looks only at the root level, so a window whose parent is not a
        ' top-level window gets Nothing here and is skipped. Those deeper windows are added
        ' instead by windowFindWindowEnum as it walks down from an added child.
        Dim nodeParent As TreeNode = tvSpy.Nodes(thisWindow.hWndParent.ToString)
        If Not nodeParent Is Nothing Then
            'add the node
            Dim nodeChild As TreeNode = nodeParent.Nodes.Add(thisWindow.hWnd.ToString, _displayText(thisWindow))
            nodeChild.ContextMenuStrip = menuPopup
            nodeChild.Tag = thisWindow

            'set image to visible status of window
            If thisWindow.Visible Then
                nodeChild.StateImageIndex = 0
            Else
                nodeChild.StateImageIndex = 1
            End If

            'highlight node if it's the parent
            If Not _parentWindow Is Nothing Then
                If _parentWindow.hWnd = thisWindow.hWnd Then
                    nodeChild.EnsureVisible()
                    tvSpy.SelectedNode = nodeChild
                End If
            End If

            'increment counters
            _intTotal += 1

            'enumerate child windows
            windowFindWindowEnum(thisWindow, nodeChild)
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Recursive depth-first walk that takes the first child and then follows next-sibling links,
    ''' adding each window under parentNode and recursing when it has children. Example: A with
    ''' children B and C, where B has child D, is added as A&gt;B&gt;D and then A&gt;C.
    ''' </summary>
    Public Sub windowFindWindowEnum(ByVal parentWindow As clsWindowObject, ByVal parentNode As TreeNode)
        'add every child window to this window's node
        Dim thisChild As clsWindowObject
        thisChild = parentWindow.GetFirstChild()
        ' The loop ends when GetFirstChild or GetNextSibling yields an object that is not a valid
        ' window, so a parent with no children adds nothing.
        Do While thisChild.IsWindow
            'add the node
            Dim nodeChild As TreeNode = parentNode.Nodes.Add(thisChild.hWnd.ToString, _displayText(thisChild))
            nodeChild.ContextMenuStrip = menuPopup
            nodeChild.Tag = thisChild

            'set image to visible status of window
            If thisChild.Visible Then
                nodeChild.StateImageIndex = 0
            Else
                nodeChild.StateImageIndex = 1
            End If

            'highlight node if it's the parent
            If Not _parentWindow Is Nothing Then
                If _parentWindow.hWnd = thisChild.hWnd Then
                    nodeChild.EnsureVisible()
                    tvSpy.SelectedNode = nodeChild
                End If
            End If

            'increment counters
            _intTotal += 1

            'goes through all child windows,
            'but only enumerates a window for children if it has a child
            If thisChild.HasChildren Then
                windowFindWindowEnum(thisChild, nodeChild)
            End If
            thisChild = thisChild.GetNextSibling
        Loop
    End Sub

    ''' <summary>
    ''' Builds the node label as the handle, then the quoted caption, then the class name; a button
    ''' captioned OK with class Button reads as its handle text, then "OK", then Button. Search
    ''' matches against this label, so it can hit any of the three parts. Nothing, or a handle that
    ''' no longer names a window, gives the fixed placeholder.
    ''' </summary>
    Private Function _displayText(ByVal thisWindow As clsWindowObject) As String
        'this formats how the window information is displayed

        If Not thisWindow Is Nothing Then
            If thisWindow.IsWindow Then
                Return FormatHandle(thisWindow.hWnd) & " " & _
                    Chr(34) & thisWindow.Text & Chr(34) & " " & _
                    thisWindow.ClassName
            End If
        End If

        Return "[invalid window]"
    End Function


    ''' <summary>
    ''' Depth-first search for the first node whose label contains nodeText, compared
    ''' case-sensitively as String.Contains does. When the selected node is in the searched
    ''' collection, the nodes before it, the node itself and all their children are skipped, so a
    ''' repeated search moves forward. With siblings A, B (selected) and C, only C and its
    ''' descendants are checked. A recursive call skips in the same way only if its own collection
    ''' holds the selection.
    ''' </summary>
    Private Function _findNodeText(ByVal nodeText As String, Optional ByVal nodeParent As TreeNode = Nothing) As TreeNode
        'find a node by text in the tree
        'if no search criteria, look at all top level nodes
        '  otherwise look for nodes that match this text (not exact match)

        Dim nodeFound As TreeNode = Nothing     'default
        Dim nodesSearch As TreeNodeCollection = Nothing

        If nodeParent Is Nothing Then
            nodesSearch = tvSpy.Nodes
        Else
            nodesSearch = nodeParent.Nodes
        End If
        ' trick to keep search to begin after currently selected window
        Dim doContinue As Boolean = nodesSearch.Contains(tvSpy.SelectedNode)


        For Each node As TreeNode In nodesSearch
            If doContinue = False Then
                If node.Text.Contains(nodeText) Then
                    nodeFound = node
                    Exit For
                End If

                'check child
                If node.GetNodeCount(False) > 0 Then
                    ' Returns Nothing when the subtree has no match, which leaves nodeFound empty
                    ' so the loop moves on to the next sibling.
                    nodeFound = _findNodeText(nodeText, node)
                    If Not nodeFound Is Nothing Then
                        Exit For
                    End If
                End If
            End If

            ' once we find out selected node we continue the search and stopping skipping nodes
            If doContinue AndAlso node.Equals(tvSpy.SelectedNode) Then
                ' This check runs after the search block, so the selected node itself is never
                ' tested.
                doContinue = False
            End If
        Next

        Return nodeFound
    End Function

    ''' <summary>
    ''' Sets both the form cursor and UseWaitCursor so that child controls show the wait cursor too.
    ''' Callers wrap it around synchronous work such as opening a window form or searching.
    ''' </summary>
    Private Sub _showWaitCursor(ByVal bShow As Boolean)
        'when enumeration is done.. hide/show wait cursor

        If bShow Then
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If
    End Sub

    ''' <summary>
    ''' The whole tree is built during Load, before the form is shown, so the counters are complete
    ''' when Shown writes the status.
    ''' </summary>
    Private Sub frmAdvanced_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'start by enumerating all top level windows
        clsWindowObject.BeginWindowEnum(New clsWindowObject.EnumCallbackProc(AddressOf windowEnumFunc))
    End Sub

    Private Sub frmAdvanced_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The ###,##0 format groups thousands and always shows at least one digit: 1234 gives
        ' 1,234 and 0 gives 0.
        lblStatus.Text = _intTopLevel.ToString("###,##0") & " top level windows out of " & _
            _intTotal.ToString("###,##0") & " windows found"
    End Sub

    Private Sub frmAdvanced_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Dispose empties imglstSpy first; the tree must not ask it for state images after that.
        tvSpy.StateImageList = Nothing
    End Sub

    Private Sub frmAdvanced_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Status strip item tooltips are off while the form is maximized and on in any other
        ' state.
        ssMain.ShowItemToolTips = (Me.WindowState <> FormWindowState.Maximized)
    End Sub

    Private Sub tvSpy_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSpy.DoubleClick
        'when you double click on a tree item

        Dim info As TreeViewHitTestInfo = tvSpy.HitTest(tvSpy.PointToClient(Control.MousePosition))

        'only do a thing if the double click was on the item and not on the icon or to the side
        If tvSpy.SelectedNode IsNot Nothing AndAlso tvSpy.SelectedNode.Equals(info.Node) AndAlso tvSpy.SelectedNode.GetNodeCount(False) = 0 Then
            ' Only a selected leaf node opens the properties window here. A node with children
            ' leaves the double-click to the tree's own expand and collapse.
            mnuProperties.PerformClick()
        End If
    End Sub

    Private Sub tvSpy_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvSpy.KeyUp
        If e.KeyCode = Keys.F3 Then
            ' Passing Nothing as the event args tells lblFind_Click to repeat the last search
            ' without prompting.
            lblFind_Click(sender, Nothing)
        End If
    End Sub

    Private Sub tvSpy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvSpy.MouseDown
        ' The right-clicked node is selected before the popup opens; the popup handlers read it.
        Dim tNode As TreeNode = tvSpy.GetNodeAt(e.Location)
        If (e.Button = MouseButtons.Right AndAlso tNode IsNot Nothing) Then
            tvSpy.SelectedNode = tNode
        End If
    End Sub

    Private Sub mnuUnload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnload.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        ' Tag is typed Object, so Close here and the members used by the handlers below are bound
        ' at run time to the clsWindowObject stored when the node was built. A node whose Tag is
        ' Nothing is ignored.
        tvSpy.SelectedNode.Tag.Close()
    End Sub

    Private Sub mnuClick0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClick0.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        ' The seven click items each send one ClickButtonMethods value to the selected window:
        ' default, then left up, left down and left double click, then right up, right down and
        ' right double click.
        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_DEFAULT)
    End Sub

    Private Sub mnuClick1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClick1.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_LBTN_UP)
    End Sub

    Private Sub mnuClick2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClick2.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_LBTN_DOWN)
    End Sub

    Private Sub mnuClick3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClick3.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_LBTN_DBLCLICK)
    End Sub

    Private Sub mnuClick4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClick4.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_RBTN_UP)
    End Sub

    Private Sub mnuClick5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClick5.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_RBTN_DOWN)
    End Sub

    Private Sub mnuClick6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClick6.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_RBTN_DBLCLICK)
    End Sub

    Private Sub mnuShowWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        ' The show, hide, restore, normal, minimize and maximize items all work by assigning a
        ' WindowStates value to WindowState.
        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_SHOW
    End Sub

    Private Sub mnuHideWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHideWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_HIDE
    End Sub

    Private Sub mnuRestoreWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestoreWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_RESTORE
    End Sub

    Private Sub mnuEnableWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnableWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.Enabled = True
    End Sub

    Private Sub mnuDisableWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisableWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.Enabled = False
    End Sub

    Private Sub mnuNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNormal.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_NORMAL
    End Sub

    Private Sub mnuMinimized_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMinimized.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_MINIMIZE
    End Sub

    Private Sub mnuMaximized_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMaximized.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_MAXIMIZE
    End Sub

    Private Sub mnuTopTrue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTopTrue.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.AlwaysOnTop = True
    End Sub

    Private Sub mnuTopFalse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTopFalse.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        tvSpy.SelectedNode.Tag.AlwaysOnTop = False
    End Sub

    Private Sub mnuMenuSpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMenuSpy.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        _showWaitCursor(True)

        ' Show(Me) opens the form modeless and owned by this one. Clearing the local variable
        ' afterwards does not close it, and the wait cursor covers only its construction.
        Dim frmMenuSpy As New frmMenuSpy(tvSpy.SelectedNode.Tag)
        frmMenuSpy.Show(Me)

        frmMenuSpy = Nothing

        _showWaitCursor(False)
    End Sub

    Private Sub mnuProcessSpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProcessSpy.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        _showWaitCursor(True)

        Dim frmProcessSpy As New frmProcessSpy(tvSpy.SelectedNode.Tag, Nothing, Nothing)
        frmProcessSpy.Show(Me)

        frmProcessSpy = Nothing

        _showWaitCursor(False)
    End Sub

    Private Sub mnuProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProperties.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        _showWaitCursor(True)

        ' Also reached from a double-click on a leaf node through PerformClick.
        Dim frmWinProps As New frmWindowProps(tvSpy.SelectedNode.Tag)
        frmWinProps.Show(Me)

        frmWinProps = Nothing

        _showWaitCursor(False)
    End Sub

    Private Sub mnuReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReload.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        ' Reload rebuilds only this subtree: the label is refreshed and the children are walked
        ' again from the live window. The node's own visibility image is left unchanged, and
        ' _intTotal grows by the number of rebuilt children.
        tvSpy.SelectedNode.Text = _displayText(tvSpy.SelectedNode.Tag)
        tvSpy.SelectedNode.Nodes.Clear()
        windowFindWindowEnum(tvSpy.SelectedNode.Tag, tvSpy.SelectedNode)
    End Sub

    Private Sub menuPopup_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuPopup.Opened
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        ' Runs after tvSpy_MouseDown has selected the right-clicked node, so the Menu Spy item
        ' reflects that node's window.
        mnuMenuSpy.Enabled = tvSpy.SelectedNode.Tag.HasMenu()
    End Sub

    Private Sub lblFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFind.Click
        ' Static keeps the last search text between calls, whether they come from the label or
        ' from F3.
        Static txtLastFind As String = ""
        Dim txtFind As String = ""

        ' And evaluates both sides. e is Nothing only on the F3 route, and when no text is stored,
        ' F3 falls back to prompting.
        If e Is Nothing And Not txtLastFind = "" Then
            txtFind = txtLastFind
        Else
            ' InputBox returns an empty string on cancel, which skips the search below and clears
            ' the stored text.
            txtFind = InputBox("Enter the text to find:", Application.ProductName, txtLastFind, -1, -1)
        End If

        If txtFind <> "" Then
            ' The search covers the selected node's siblings and their children after the
            ' selection, not nodes elsewhere in the tree; with no selection, the whole tree.
            Dim nodeParent As TreeNode = If(tvSpy.SelectedNode Is Nothing, Nothing, tvSpy.SelectedNode.Parent)

            _showWaitCursor(True)
            Dim nodeFound As TreeNode = _findNodeText(txtFind, nodeParent)
            _showWaitCursor(False)

            If Not nodeFound Is Nothing Then
                nodeFound.EnsureVisible()
                tvSpy.SelectedNode = nodeFound
            Else
                MessageBox.Show("Cannot find " & Chr(34) & txtFind & Chr(34), Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Clearing the text makes the next F3 prompt again rather than repeat a failed
                ' search.
                txtFind = ""
            End If
        End If

        txtLastFind = txtFind
    End Sub

End Class
