' Builds a tree of every running process, its threads and the windows owned by each thread, then
' lets the user inspect or act on the selected node through context menus. Load adds process and
' thread nodes keyed by their Id text. It then starts a top-level window enumeration whose
' callbacks look those nodes up by key, so the threads must exist first. Each window node is keyed
' by its hWnd text and gets descendants from a child enumeration plus a recursive
' first-child/next-sibling walk. A node's Tag holds the Process (for process and thread nodes) or
' the clsWindowObject, and StateImageIndex (0/1 window, 2 process, 3 thread) picks the
' double-click action.
Option Explicit On

Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Diagnostics.Process

Public Class frmProcessSpy
#Region "Declarations"
    ''' <summary>
    ''' Window to select while the tree is built; every window-adding routine compares its hWnd with
    ''' the window being added.
    ''' </summary>
    Private _thisWindow As clsWindowObject = Nothing
    ''' <summary>
    ''' With only a process given, Load selects the process node; with both a process and a thread,
    ''' it selects the thread node instead.
    ''' </summary>
    Private _thisProcess As Process = Nothing
    Private _thisThread As ProcessThread = Nothing
    ''' <summary>
    ''' The three counters are only incremented while nodes are added and are read once in Shown, so
    ''' windows added later by Reload never reach the status text.
    ''' </summary>
    Private _intProcessCount As Integer = 0
    Private _intThreadCount As Integer = 0
    Private _intWindowCount As Integer = 0
#End Region

#Region "Init"
    ''' <summary>
    ''' All three targets are optional; Nothing means no node is preselected for that kind.
    ''' </summary>
    Sub New(Optional ByVal objWindow As clsWindowObject = Nothing, _
            Optional ByVal objProcess As Process = Nothing, _
            Optional ByVal objThread As ProcessThread = Nothing)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _thisWindow = objWindow
        _thisProcess = objProcess
        _thisThread = objThread

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Procedures"
    ' Receives an enumerated top-level window object.  Returns 1 to tell
    ' enumeration to continue with next window.
    Function windowEnumFunc(ByVal thisWindow As clsWindowObject) As Integer
        ' A window is filed under its thread node, found by process Id then thread Id. A window
        ' whose process or thread was not in the Load snapshot gets no node, and enumeration still
        ' continues.
        Dim parentNode As TreeNode = _findNodeByWindow(thisWindow)
        If Not (parentNode Is Nothing) Then
            ' Keying by the hWnd text lets windowEnumChildFunc find this node later through a
            ' child's hWndParent.
            Dim newNode As TreeNode = parentNode.Nodes.Add(thisWindow.hWnd.ToString, _
                                                           _displayText(thisWindow))
            newNode.ContextMenuStrip = menuWindowPopup
            newNode.Tag = thisWindow
            ' State image 0 marks a visible window and 1 a hidden one; the double-click handler
            ' treats both as window nodes.
            If thisWindow.Visible Then
                newNode.StateImageIndex = 0
            Else
                newNode.StateImageIndex = 1
            End If
            If Not (_thisWindow Is Nothing) Then
                If _thisWindow.hWnd = thisWindow.hWnd Then
                    newNode.EnsureVisible()
                    tvSpy.SelectedNode = newNode
                End If
            End If
            ' After the count, this window's children are handed to the child enumeration, which
            ' places them under the node just added.
            _intWindowCount = _intWindowCount + 1

            ' Give to child enumeration
            clsWindowObject.BeginChildWindowEnum(thisWindow.hWnd, _
                                                 New clsWindowObject.EnumCallbackProc( _
                                                 AddressOf windowEnumChildFunc))
        End If
        ' A non-zero return keeps the enumeration going, including when the window was skipped.
        Return 1
    End Function

    ' Child windows in Windows are a parent window related by parent windows
    ' handle (hwndParent).  We can enumerate child windows using FindWindowEx.
    Function windowEnumChildFunc(ByVal thisWindow As clsWindowObject) As Integer
        ' The child is looked up first by its own process and thread, then by its parent's hWnd
        ' among that thread's nodes. It is placed only when its direct parent already sits at
        ' thread level.
        Dim parentNode As TreeNode = _findNodeByWindow(thisWindow)
        If Not (parentNode Is Nothing) Then
            ' TreeNodeCollection's string indexer yields Nothing when no node has that key, so a
            ' missing parent just drops this child.
            parentNode = parentNode.Nodes(thisWindow.hWndParent.ToString)
            If Not (parentNode Is Nothing) Then
                Dim newNode As TreeNode = parentNode.Nodes.Add(thisWindow.hWnd.ToString, _
                                                               _displayText(thisWindow))
                newNode.ContextMenuStrip = menuWindowPopup
                newNode.Tag = thisWindow
                If thisWindow.Visible Then
                    newNode.StateImageIndex = 0
                Else
                    newNode.StateImageIndex = 1
                End If
                If Not (_thisWindow Is Nothing) Then
                    If _thisWindow.hWnd = thisWindow.hWnd Then
                        newNode.EnsureVisible()
                        tvSpy.SelectedNode = newNode
                    End If
                End If
                _intWindowCount = _intWindowCount + 1
                ' Deeper descendants of this child come from the recursive sibling walk, not from
                ' this callback.
                windowFindWindowEnum(thisWindow, newNode)
            End If
        End If
        Return 1
    End Function

    ' Enumerates children using FindWindowEx
    Sub windowFindWindowEnum(ByVal parentWindow As clsWindowObject, _
                            ByVal parentNode As TreeNode)
        ' Depth-first walk: take the first child, recurse into it when it has children, then move
        ' to the next sibling until IsWindow is false. Example: parent A with children B and C,
        ' where B has child D, adds B, then D under B, then C. mnuReload also uses this walk to
        ' rebuild one node's subtree.
        Dim thisWindow As clsWindowObject = parentWindow.GetFirstChild
        Do While thisWindow.IsWindow
            Dim newNode As TreeNode = parentNode.Nodes.Add(thisWindow.hWnd.ToString, _
                                                           _displayText(thisWindow))
            newNode.ContextMenuStrip = menuWindowPopup
            newNode.Tag = thisWindow
            If thisWindow.Visible Then
                newNode.StateImageIndex = 0
            Else
                newNode.StateImageIndex = 1
            End If
            If Not (_thisWindow Is Nothing) Then
                If _thisWindow.hWnd = thisWindow.hWnd Then
                    newNode.EnsureVisible()
                    tvSpy.SelectedNode = newNode
                End If
            End If
            _intWindowCount = _intWindowCount + 1
            ' Recursion depth follows the nesting depth of the window hierarchy.
            If thisWindow.HasChildren Then windowFindWindowEnum(thisWindow, newNode)
            thisWindow = thisWindow.GetNextSibling
        Loop
    End Sub

    ''' <summary>
    ''' Gives text such as Window, the formatted handle, the quoted window text and the class name.
    ''' A null or no-longer-valid window gives "[invalid window]", which is how Reload shows a
    ''' destroyed window.
    ''' </summary>
    Private Function _displayText(ByVal thisWindow As clsWindowObject) As String
        If Not (thisWindow Is Nothing) AndAlso thisWindow.IsWindow Then
            Return "Window " & FormatHandle(thisWindow.hWnd) & " """ & thisWindow.Text & _
                    """ " & thisWindow.ClassName
        Else
            Return "[invalid window]"
        End If
    End Function

    ''' <summary>
    ''' Returns the thread node for the window's process and thread. It returns Nothing when either
    ''' key is missing, because the lookup stops at the missing process or the indexer returns
    ''' Nothing for the thread.
    ''' </summary>
    Private Function _findNodeByWindow(ByVal thisWindow As clsWindowObject) As TreeNode
        ' Find the parent process
        Dim nodeParent As TreeNode = tvSpy.Nodes(thisWindow.ProcessId.ToString)
        If Not (nodeParent Is Nothing) Then
            ' Find the parent thread
            nodeParent = nodeParent.Nodes(thisWindow.ThreadId.ToString)
        End If
        Return nodeParent
    End Function

    ''' <summary>
    ''' Searches for nodes whose text contains nodeText (case-sensitive substring), depth-first. A
    ''' node's own text is tested before its children, so a matching node's subtree is not searched.
    ''' When the selected node is in the searched collection, everything up to and including it
    ''' (with its subtree) is skipped. Example: roots P1, P2, P3 with P2 selected gives P1 skipped,
    ''' P2 and its subtree skipped, then P3 and its descendants searched. Nodes before the selection
    ''' are never revisited, so the search does not wrap around.
    ''' </summary>
    Private Function _findNodeText(ByVal nodeText As String, _
                                   Optional ByVal nodeParent As TreeNode = Nothing) As TreeNode
        Dim thisNode As TreeNode = Nothing
        Dim lstNodes As TreeNodeCollection = Nothing
        If nodeParent Is Nothing Then
            lstNodes = tvSpy.Nodes
        Else
            lstNodes = nodeParent.Nodes
        End If
        ' Contains checks only direct members, so in the recursive calls the flag is true only if
        ' the selection sits in that child collection.
        Dim bStarted As Boolean = lstNodes.Contains(tvSpy.SelectedNode)
        For Each thisNode In lstNodes
            If Not bStarted Then
                If thisNode.Text.Contains(nodeText) Then
                    ' Found a match
                    Return thisNode
                ElseIf thisNode.GetNodeCount(False) > 0 Then
                    ' Drill down in to the next node
                    Dim childNode As TreeNode = _findNodeText(nodeText, thisNode)
                    If Not (childNode Is Nothing) Then Return childNode
                End If
            End If
            ' Cleared only after the selected node has been passed, so its subtree is excluded
            ' too.
            If bStarted AndAlso thisNode.Equals(tvSpy.SelectedNode) Then bStarted = False
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Called in pairs around form creation and searching; both the form cursor and UseWaitCursor
    ''' are set so child controls show it as well.
    ''' </summary>
    Private Sub _showWaitCursor(ByVal bShow As Boolean)
        If bShow Then
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If
    End Sub
#End Region

#Region "Events"
    Private Sub frmProcessSpy_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Load
        Dim thisNode As TreeNode = Nothing
        ' GetProcesses returns a snapshot; processes started afterwards are absent, and their
        ' windows are skipped by the enumeration callbacks.
        For Each proc As Process In GetProcesses()
            ' The process node key is the Id text, which _findNodeByWindow relies on.
            thisNode = tvSpy.Nodes.Add(proc.Id.ToString, "Process " & FormatHandle(proc.Id) & " " & _
                                       proc.ProcessName)
            thisNode.ContextMenuStrip = menuProcessPopup
            thisNode.Tag = proc
            thisNode.StateImageIndex = 2
            If Not (_thisProcess Is Nothing) And (_thisThread Is Nothing) AndAlso _
               _thisProcess.Id = proc.Id Then
                thisNode.EnsureVisible()
                tvSpy.SelectedNode = thisNode
            End If
            _intProcessCount = _intProcessCount + 1

            ' Enumerate threads
            For Each thread As ProcessThread In proc.Threads
                ' The thread node is keyed by thread Id and labelled with the process name, and
                ' its Tag is the owning Process rather than the thread. mnuThreadProps therefore
                ' passes the node Name to identify the thread.
                Dim threadNode As TreeNode = thisNode.Nodes.Add(thread.Id.ToString, _
                                        "Thread " & FormatHandle(thread.Id) & " " & _
                                        proc.ProcessName)
                threadNode.ContextMenuStrip = menuThreadPopup
                threadNode.Tag = proc
                threadNode.StateImageIndex = 3
                ' Both a process and a thread must be given and both Ids must match for the thread
                ' node to be selected.
                If Not (_thisProcess Is Nothing) And Not (_thisThread Is Nothing) AndAlso _
                   (_thisProcess.Id = proc.Id And _
                   _thisThread.Id = thread.Id) Then
                    threadNode.EnsureVisible()
                    tvSpy.SelectedNode = threadNode
                End If
                _intThreadCount = _intThreadCount + 1
            Next
        Next

        ' Runs after all process and thread nodes exist, since every window callback looks them up
        ' by key.
        clsWindowObject.BeginWindowEnum(New clsWindowObject.EnumCallbackProc(AddressOf windowEnumFunc))

    End Sub

    Private Sub frmProcessSpy_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Shown
        ' "###,##0" adds group separators and keeps at least one digit; for example 1234 becomes
        ' "1,234" and 0 becomes "0".
        lblStatus.Text = _intProcessCount.ToString("###,##0") & " processes; " & _
                         _intThreadCount.ToString("###,##0") & " threads; " & _
                         _intWindowCount.ToString("###,##0") & " windows"
    End Sub

    Private Sub frmProcessSpy_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles Me.FormClosed
        ' Dispose empties imglstSpy first; the tree must not ask it for state images after that.
        tvSpy.StateImageList = Nothing
    End Sub

    Private Sub frmProcessSpy_Resize(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Resize
        ' Status strip tooltips are turned off while the form is maximized and on otherwise.
        ssMain.ShowItemToolTips = (Me.WindowState <> FormWindowState.Maximized)
    End Sub

    Private Sub tvSpy_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tvSpy.DoubleClick
        ' Acts only when the node under the mouse is the selected one, has no child nodes and has
        ' a Tag. The state image then selects which properties command runs.
        Dim hitTest As TreeViewHitTestInfo = tvSpy.HitTest(tvSpy.PointToClient(Control.MousePosition))
        If tvSpy.SelectedNode.Equals(hitTest.Node) And _
           tvSpy.SelectedNode.GetNodeCount(False) = 0 And _
           Not (tvSpy.SelectedNode.Tag Is Nothing) Then
            Select Case tvSpy.SelectedNode.StateImageIndex
                Case 0, 1
                    mnuProperties.PerformClick()
                Case 2
                    mnuProcessProps.PerformClick()
                Case 3
                    mnuThreadProps.PerformClick()
            End Select
        End If
    End Sub

    Private Sub tvSpy_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles tvSpy.KeyUp
        ' Passing Nothing as the event args is what lblFind_Click reads as Find Next with the last
        ' search text.
        If e.KeyCode = Keys.F3 Then lblFind_Click(sender, Nothing)
    End Sub

    Private Sub mnuUnload_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuUnload.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        ' Tag is typed Object, so Close (and the other window calls below) is bound at run time to
        ' whatever object the node holds.
        tvSpy.SelectedNode.Tag.Close()
    End Sub

    Private Sub mnuClick0_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuClick0.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        ' Each mnuClickN handler sends one clsWindowObject.ClickButtonMethods value to the
        ' selected window; only the value differs between them.
        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_DEFAULT)
    End Sub

    Private Sub mnuClick1_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuClick1.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_LBTN_UP)
    End Sub

    Private Sub mnuClick2_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuClick2.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_LBTN_DOWN)
    End Sub

    Private Sub mnuClick3_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuClick3.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_LBTN_DBLCLICK)
    End Sub

    Private Sub mnuClick4_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuClick4.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_RBTN_UP)
    End Sub

    Private Sub mnuClick5_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuClick5.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_RBTN_DOWN)
    End Sub

    Private Sub mnuClick6_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuClick6.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.ClickButton(clsWindowObject.ClickButtonMethods.BTN_RBTN_DBLCLICK)
    End Sub

    Private Sub mnuShowWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuShowWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        ' The show, hide, restore, normal, minimized and maximized handlers all assign a
        ' WindowStates value to the window held in the Tag.
        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_SHOW
    End Sub

    Private Sub mnuHideWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuHideWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_HIDE
    End Sub

    Private Sub mnuRestoreWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuRestoreWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_RESTORE
    End Sub

    Private Sub mnuEnableWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuEnableWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.Enabled = True
    End Sub

    Private Sub mnuDisableWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuDisableWindow.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.Enabled = False
    End Sub

    Private Sub mnuNormal_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuNormal.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_NORMAL
    End Sub

    Private Sub mnuMinimized_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuMinimized.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_MINIMIZE
    End Sub

    Private Sub mnuMaximized_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuMaximized.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.WindowState = clsWindowObject.WindowStates.SW_MAXIMIZE
    End Sub

    Private Sub mnuTopTrue_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuTopTrue.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        ' Sets or clears the window's AlwaysOnTop through the late-bound Tag.
        tvSpy.SelectedNode.Tag.AlwaysOnTop = True
    End Sub

    Private Sub mnuTopFalse_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuTopFalse.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        tvSpy.SelectedNode.Tag.AlwaysOnTop = False
    End Sub

    Private Sub mnuMenuSpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuMenuSpy.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        _showWaitCursor(True)
        ' Show(Me) opens the form non-modally with this form as owner, so the wait cursor is reset
        ' as soon as the form appears, not when it closes.
        Dim frmSpy As New frmMenuSpy(tvSpy.SelectedNode.Tag)
        frmSpy.Show(Me)
        frmSpy = Nothing
        _showWaitCursor(False)
    End Sub

    Private Sub mnuProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuProperties.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        _showWaitCursor(True)
        Dim frmProps As New frmWindowProps(tvSpy.SelectedNode.Tag)
        frmProps.Show(Me)
        frmProps = Nothing
        _showWaitCursor(False)
    End Sub

    Private Sub menuWindowPopup_Opened(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles menuWindowPopup.Opened
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        ' The TypeOf check comes before the late-bound HasMenu read, so Menu Spy is enabled only
        ' for windows that report a menu.
        If TypeOf (tvSpy.SelectedNode.Tag) Is clsWindowObject Then _
           mnuMenuSpy.Enabled = tvSpy.SelectedNode.Tag.HasMenu
    End Sub

    Private Sub mnuProcessProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuProcessProps.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        _showWaitCursor(True)
        ' Process and thread nodes both carry the Process in Tag, so this works from either kind.
        Dim frmProps As New frmProcessProps(CType(tvSpy.SelectedNode.Tag, Process))
        frmProps.Show(Me)
        frmProps = Nothing
        _showWaitCursor(False)
    End Sub

    Private Sub mnuTerminate_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuTerminate.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        ' Termination needs a Yes answer; any exception from Kill is reported in a message box.
        ' The tree is left as it was either way.
        Dim prompt As DialogResult = _
            MessageBox.Show("Are you sure you want to terminate this process?", _
                            Application.ProductName, _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question)
        If prompt = Windows.Forms.DialogResult.Yes Then
            Try
                tvSpy.SelectedNode.Tag.Kill()
            Catch ex As System.Exception
                MessageBox.Show("Failure!" & vbCrLf & vbCrLf & _
                                "Reason: " & ex.Message, Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Stop)
            End Try
        End If
    End Sub

    Private Sub mnuThreadProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuThreadProps.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        _showWaitCursor(True)
        Dim frmProps As New frmThreadProps(CType(tvSpy.SelectedNode.Tag, Process), tvSpy.SelectedNode.Name)
        frmProps.Show(Me)
        frmProps = Nothing
        _showWaitCursor(False)
    End Sub

    Private Sub mnuReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuReload.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        ' Refreshes the node text, drops its children and re-walks the window's children from the
        ' stored object. The visibility state image is not refreshed.
        tvSpy.SelectedNode.Text = _displayText(tvSpy.SelectedNode.Tag)
        tvSpy.SelectedNode.Nodes.Clear()
        windowFindWindowEnum(tvSpy.SelectedNode.Tag, tvSpy.SelectedNode)
    End Sub

    Private Sub lblFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles lblFind.Click
        ' Static keeps the last successful search text between calls; it is cleared when a search
        ' fails, so the next F3 prompts again.
        Static strFind As String = ""
        Dim inputString As String = ""
        ' F3 passes Nothing for e, so a stored search text is reused without prompting; a click
        ' always prompts with the last text prefilled.
        If e Is Nothing And Not strFind = "" Then
            ' Find Next clicked
            inputString = strFind
        Else
            ' Ask the user what to find
            inputString = InputBox("Enter the text to find:", _
                                   Application.ProductName, _
                                   strFind)
        End If
        If inputString <> "" Then
            ' Searching the selected node's parent collection starts the search with the selected
            ' node's later siblings and their subtrees. Nodes at other levels, such as other
            ' processes when a thread is selected, are not reached.
            Dim nodeParent As TreeNode = tvSpy.SelectedNode.Parent
            _showWaitCursor(True)
            Dim thisNode As TreeNode = _findNodeText(inputString, nodeParent)
            _showWaitCursor(False)
            If Not thisNode Is Nothing Then
                thisNode.EnsureVisible()
                tvSpy.SelectedNode = thisNode
            Else
                MessageBox.Show("Cannot find " & Chr(34) & inputString & Chr(34), _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                ' Clearing here makes strFind empty after a miss, so Find Next asks for new text.
                inputString = ""
            End If
        End If
        strFind = inputString
    End Sub
#End Region
End Class
