''' <summary>
''' Shows every window as a tree and lets the user act on any window through a popup menu. Load
''' starts the top-level enumeration. Each top-level callback adds a root node and starts a child
''' enumeration for that window, and each child node walks its own descendants through first-child
''' and next-sibling links. Every node keeps its window object in Tag, and each popup handler acts
''' on the selected node's Tag. The constructor's window is selected when it is met, the counters
''' filled during loading are shown on Shown, and Find runs substring searches from the selected
''' node onward.
''' </summary>
Public Class frmWindowSpy

    ''' <summary>
    ''' Window to select once loading reaches it, matched by hWnd in all three node-adding routines;
    ''' Nothing means nothing is preselected.
    ''' </summary>
    Private _parentWindow As clsWindowObject = Nothing
    ''' <summary>
    ''' Both counters only ever grow, and the status label reads them only in Shown, so nodes added
    ''' later by Reload raise _intTotal without being displayed.
    ''' </summary>
    Private _intTopLevel As Integer = 0
    Private _intTotal As Integer = 0

#Region "Constructors"
    Public Sub New(ByVal parentWindow As clsWindowObject)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _parentWindow = parentWindow
    End Sub
#End Region

#Region "Window Find Functions"
    ''' <summary>
    ''' The node key is the handle as a string, so windowEnumChildFunc can find this root by its
    ''' child's hWndParent. State image 0 marks a visible window and 1 a hidden one. It returns 1 on
    ''' every call.
    ''' </summary>
    Public Function windowEnumFunc(ByVal thisWindow As clsWindowObject) As Integer

        Dim tNode As TreeNode = tvSpy.Nodes.Add(thisWindow.hWnd.ToString, _displayText(thisWindow))
        tNode.ContextMenuStrip = menuPopup
        tNode.Tag = thisWindow
        If thisWindow.Visible Then
            tNode.StateImageIndex = 0
        Else
            tNode.StateImageIndex = 1
        End If
        If (_parentWindow IsNot Nothing AndAlso _parentWindow.hWnd = thisWindow.hWnd) Then
            tNode.EnsureVisible()
            tvSpy.SelectedNode = tNode
        End If
        _intTopLevel += 1
        _intTotal += 1

        ' The root node is added before its child enumeration starts, so the key lookup in
        ' windowEnumChildFunc can already find it.
        clsWindowObject.BeginChildWindowEnum(thisWindow.hWnd, AddressOf windowEnumChildFunc)

        Return 1
    End Function

    Public Function windowEnumChildFunc(ByVal thisWindow As clsWindowObject) As Integer

        Dim tNode As TreeNode
        ' Looking up a key on tvSpy.Nodes checks only root nodes. A child whose hWndParent is not
        ' a top-level node gives Nothing here, and it is then neither added nor counted.
        Dim tParent As TreeNode = tvSpy.Nodes(thisWindow.hWndParent.ToString)
        If tParent IsNot Nothing Then
            tNode = tParent.Nodes.Add(thisWindow.hWnd.ToString, _displayText(thisWindow))
            tNode.ContextMenuStrip = menuPopup
            tNode.Tag = thisWindow
            If thisWindow.Visible Then
                tNode.StateImageIndex = 0
            Else
                tNode.StateImageIndex = 1
            End If
            If (_parentWindow IsNot Nothing AndAlso _parentWindow.hWnd = thisWindow.hWnd) Then
                tNode.EnsureVisible()
                tvSpy.SelectedNode = tNode
            End If
            _intTotal += 1
            ' After the child is added, its own descendants are walked so the subtree under it is
            ' filled in depth-first.
            windowFindWindowEnum(thisWindow, tNode)
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Depth-first walk: each child gets a node and is counted. Only a child whose HasChildren is
    ''' True is walked in turn. The loop ends at the first object whose IsWindow is False.
    ''' </summary>
    Public Sub windowFindWindowEnum(ByVal parentWindow As clsWindowObject, ByVal parentNode As TreeNode)

        Dim tChildWindow As clsWindowObject = parentWindow.GetFirstChild()
        Do While tChildWindow.IsWindow
            Dim tNode As TreeNode = parentNode.Nodes.Add(tChildWindow.hWnd.ToString, _displayText(tChildWindow))
            tNode.ContextMenuStrip = menuPopup
            tNode.Tag = tChildWindow
            If tChildWindow.Visible Then
                tNode.StateImageIndex = 0
            Else
                tNode.StateImageIndex = 1
            End If
            If (_parentWindow IsNot Nothing AndAlso _parentWindow.hWnd = tChildWindow.hWnd) Then
                tNode.EnsureVisible()
                tvSpy.SelectedNode = tNode
            End If
            _intTotal += 1

            If (tChildWindow.HasChildren) Then
                windowFindWindowEnum(tChildWindow, tNode)
            End If
            tChildWindow = tChildWindow.GetNextSibling()
        Loop

    End Sub

    ''' <summary>
    ''' Text is the formatted handle, the window text in quotes, then the class name. A window with
    ''' text Save and class Button shows as the handle followed by "Save" Button. Nothing, or an
    ''' object that is no longer a window, gives "[invalid window]".
    ''' </summary>
    Private Function _displayText(ByVal thisWindow As clsWindowObject) As String
        If thisWindow IsNot Nothing AndAlso thisWindow.IsWindow Then
            Return FormatHandle(thisWindow.hWnd) & " """ & thisWindow.Text & """ " & thisWindow.ClassName
        End If
        Return "[invalid window]"
    End Function

#End Region

    'determine if a tree node's text CONTAINS a given string value
    Private Function _findNodeText(ByVal nodeText As String, Optional ByVal nodeParent As TreeNode = Nothing) As TreeNode
        ' Returns the first node whose text contains nodeText, testing each node before its
        ' subtree. A node whose text matches is returned without searching below it. If the
        ' selected node is in this collection, the nodes up to and including it are skipped, along
        ' with its subtree. For siblings A, B (selected) and C, only C and C's subtree are
        ' searched. The search does not wrap around or climb to the parent's siblings.
        Dim nodeFound As TreeNode = Nothing
        Dim nodeCollection As TreeNodeCollection = Nothing
        If (nodeParent Is Nothing) Then
            nodeCollection = Me.tvSpy.Nodes
        Else
            nodeCollection = nodeParent.Nodes
        End If

        ' In the recursive calls the selected node is normally not in the child collection, so
        ' those subtrees are searched from their first node.
        Dim bNodeFound As Boolean = nodeCollection.Contains(tvSpy.SelectedNode)

        For Each tNode As TreeNode In nodeCollection

            If (Not bNodeFound) Then
                If (tNode.Text.Contains(nodeText)) Then
                    nodeFound = tNode
                    Exit For
                ElseIf (tNode.GetNodeCount(False) > 0) Then
                    nodeFound = _findNodeText(nodeText, tNode)
                    If (nodeFound IsNot Nothing) Then
                        Exit For
                    End If
                End If
            End If

            ' The flag is cleared only after the selected node itself has been passed, so matching
            ' resumes with the next sibling.
            If (bNodeFound AndAlso tNode.Equals(tvSpy.SelectedNode)) Then
                bNodeFound = False
            End If
        Next

        Return nodeFound
    End Function

    ''' <summary>
    ''' Sets both the form cursor and UseWaitCursor, and undoes both when hiding, so callers must
    ''' pair a True call with a False call.
    ''' </summary>
    Private Sub _showWaitCursor(ByVal bShow As Boolean)
        If (bShow) Then
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If
    End Sub

#Region "Spy Form Event Handlers"
    Private Sub frmWindowSpy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the tree and both counters. Shown, which runs after Load, reports the counts.
        clsWindowObject.BeginWindowEnum(AddressOf windowEnumFunc)
    End Sub

    Private Sub frmWindowSpy_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The pattern "###,##0" groups thousands and keeps at least one digit, so 1234 shows as
        ' 1,234 (with the culture's separator) and 0 shows as 0.
        Me.lblStatus.Text = _intTopLevel.ToString("###,##0") & " top level windows out of " & _intTotal.ToString("###,##0") & " windows found"
    End Sub

    Private Sub frmWindowSpy_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Dispose empties imglstSpy first; the tree must not ask it for state images after that.
        tvSpy.StateImageList = Nothing
    End Sub

    Private Sub frmWindowSpy_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Status-strip tooltips are turned on only while the form is not maximized.
        Me.ssMain.ShowItemToolTips = Not (Me.WindowState = FormWindowState.Maximized)
    End Sub

    Private Sub tvSpy_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSpy.DoubleClick
        ' Acts only when the node under the pointer is already the selected node and has no
        ' children. Double-clicks on parent nodes keep the tree's own expand and collapse. The
        ' leaf opens Properties by reusing its menu handler.
        Dim dblClickNodeInfo As TreeViewHitTestInfo = tvSpy.HitTest(tvSpy.PointToClient(MousePosition))
        If (tvSpy.SelectedNode.Equals(dblClickNodeInfo.Node)) Then
            If (tvSpy.SelectedNode.GetNodeCount(False) = 0) Then
                mnuProperties.PerformClick()
            End If
        End If
    End Sub

    Private Sub tvSpy_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvSpy.KeyUp
        ' Passing Nothing as e tells lblFind_Click to repeat the last search without prompting.
        If (e.KeyCode = Keys.F3) Then
            lblFind_Click(sender, Nothing)
        End If
    End Sub

    Private Sub tvSpy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvSpy.MouseDown
        ' Mono opens the popup before NodeMouseClick, so the right-clicked node is selected here
        ' first; the popup handlers then read it.
        Dim tNode As TreeNode = tvSpy.GetNodeAt(e.Location)
        If (e.Button = MouseButtons.Right AndAlso tNode IsNot Nothing) Then
            tvSpy.SelectedNode = tNode
        End If
    End Sub

    Private Sub tvSpy_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvSpy.NodeMouseClick

        ' Selects the node clicked with the right button; the event reports the logical button,
        ' which swapped buttons already account for. Every popup handler acts on SelectedNode, so
        ' this makes the menu target the clicked node.
        If (e.Button = MouseButtons.Right) Then
            tvSpy.SelectedNode = e.Node
        End If

    End Sub
#End Region

#Region "Spy Menu Popup Handlers"
    ''' <summary>
    ''' Tag is typed Object, so Close and the other members called from these handlers are
    ''' late-bound and resolved at run time. Each handler returns early when Tag is Nothing.
    ''' </summary>
    Private Sub mnuUnload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUnload.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.Close()
    End Sub

#Region "Click Button"
    Private Sub mnuClick0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClick0.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        ' Each ClickButton entry passes a different ClickButtonMethods value to the same
        ' late-bound call, so the handlers differ only in that value.
        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_DEFAULT)
    End Sub

    Private Sub mnuClick1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClick1.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_LBTN_UP)
    End Sub

    Private Sub mnuClick2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClick2.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_LBTN_DOWN)
    End Sub

    Private Sub mnuClick3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClick3.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_LBTN_DBLCLICK)
    End Sub

    Private Sub mnuClick4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClick4.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_RBTN_UP)
    End Sub

    Private Sub mnuClick5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClick5.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_RBTN_DOWN)
    End Sub

    Private Sub mnuClick6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClick6.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_RBTN_DBLCLICK)
    End Sub
#End Region

#Region "Window Settings"
    Private Sub mnuShowWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        ' These handlers set WindowState, Enabled or AlwaysOnTop on the selected window through
        ' late binding. Each is a single assignment after the same Nothing guard.
        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_SHOW
    End Sub

    Private Sub mnuHideWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHideWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_HIDE
    End Sub

    Private Sub mnuRestoreWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRestoreWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_RESTORE
    End Sub

    Private Sub mnuEnableWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEnableWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.Enabled = True
    End Sub

    Private Sub mnuDisableWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDisableWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.Enabled = False
    End Sub

    Private Sub mnuNormal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNormal.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_NORMAL
    End Sub

    Private Sub mnuMinimized_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMinimized.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_MINIMIZE
    End Sub

    Private Sub mnuMaximized_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMaximized.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_MAXIMIZE
    End Sub

    Private Sub mnuTopTrue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTopTrue.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.AlwaysOnTop = True
    End Sub

    Private Sub mnuTopFalse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTopFalse.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        tvSpy.SelectedNode.Tag.AlwaysOnTop = False
    End Sub
#End Region

    Private Sub mnuMenuSpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMenuSpy.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        _showWaitCursor(True)
        ' The wait cursor covers building and showing the child form. Show(Me) makes this form its
        ' owner, so clearing the local variable does not close it.
        Dim sp As New frmMenuSpy(tvSpy.SelectedNode.Tag)
        sp.Show(Me)
        sp = Nothing
        _showWaitCursor(False)
    End Sub

    Private Sub mnuProcessSpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProcessSpy.Click

        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        _showWaitCursor(True)
        ' The window is the only argument supplied; the other two are passed as Nothing.
        Dim sp As New frmProcessSpy(tvSpy.SelectedNode.Tag, Nothing, Nothing)
        sp.Show(Me)
        sp = Nothing
        _showWaitCursor(False)
    End Sub

    Private Sub mnuProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProperties.Click

        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        _showWaitCursor(True)
        Dim props As New frmWindowProps(tvSpy.SelectedNode.Tag)
        props.Show(Me)
        props = Nothing
        _showWaitCursor(False)
    End Sub

    Private Sub mnuReload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReload.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        ' Refreshes the node text, drops its child nodes and walks the window's current children
        ' again. The _intTotal counter grows again, but the status label is not updated.
        tvSpy.SelectedNode.Text = _displayText(tvSpy.SelectedNode.Tag)
        tvSpy.SelectedNode.Nodes.Clear()
        windowFindWindowEnum(tvSpy.SelectedNode.Tag, tvSpy.SelectedNode)
    End Sub

    Private Sub menuPopup_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuPopup.Opened
        If tvSpy.SelectedNode.Tag Is Nothing Then
            Return
        End If

        ' Menu Spy is enabled only for windows that report a menu. When Tag is Nothing, the item
        ' keeps its previous state.
        mnuMenuSpy.Enabled = tvSpy.SelectedNode.Tag.HasMenu()
    End Sub
#End Region

#Region "Find Functions"
    Private Sub lblFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFind.Click
        ' strFind keeps the last successful search text between calls. F3 passes e as Nothing and
        ' reuses it without a prompt, unless it is empty.
        Static strFind As String = ""
        Dim strText As String = ""
        If (e Is Nothing And strFind <> "") Then
            strText = strFind
        Else
            ' Cancelling the prompt returns an empty string, which skips the search and clears the
            ' saved text.
            strText = InputBox("Enter the text to find:", Application.ProductName, strFind)
        End If
        If (strText <> "") Then
            Dim fNode As TreeNode = Nothing
            ' The search covers the selected node's siblings after it, or the root nodes when the
            ' selection is a root. _findNodeText then skips up to the selected node.
            Dim parentNode As TreeNode = tvSpy.SelectedNode.Parent

            _showWaitCursor(True)
            fNode = _findNodeText(strText, parentNode)
            _showWaitCursor(False)

            If (fNode IsNot Nothing) Then
                fNode.EnsureVisible()
                tvSpy.SelectedNode = fNode
            Else
                MessageBox.Show("Cannot find """ & strText & """", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Clearing the text on a miss makes the next F3 prompt again instead of repeating
                ' a search that failed.
                strText = ""
            End If
        End If
        strFind = strText
    End Sub
#End Region

End Class
