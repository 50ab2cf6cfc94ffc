Public Class frmDOMSpy
    ''' <summary>
    ''' Width taken by the tab headers, so the URL controls can sit in the tab strip to their right.
    ''' With ItemSize.Width 96 and two pages this is 192.
    ''' </summary>
    Private xOffset As Integer = 0
    ''' <summary>
    ''' Maps each DOM element object to the tree node that shows it. It is recreated on every
    ''' navigation and set to Nothing when the last page root is removed.
    ''' </summary>
    Private domMap As Hashtable = Nothing
    ''' <summary>
    ''' elementCursor and elementCount drive the progress bar. The count grows while frames and
    ''' children are found during a build.
    ''' </summary>
    Private elementCursor As Integer = 0
    Private elementCount As Integer = 0
    Private cursorOn As Bitmap = Nothing
    Private cursorOff As Bitmap = Nothing
    ''' <summary>
    ''' Non-Nothing only while the element finder is on; lblCursor_Click uses this to toggle the
    ''' mode.
    ''' </summary>
    Private browserCapture As Bitmap = Nothing
    ''' <summary>
    ''' Set by mnuReload and used once by the next DocumentCompleted, so the reloaded DOM goes under
    ''' the existing root instead of a new one.
    ''' </summary>
    Private reloadNode As TreeNode = Nothing

    ''' <summary>
    ''' Creates the form, optionally with a URL to load when shown
    ''' </summary>
    ''' <param name="domURL">The URL to place in the address box</param>
    Public Sub New(Optional ByVal domURL As String = Nothing)
        InitializeComponent()
        ' A non-empty address makes the Shown handler start loading it straight away.
        If domURL IsNot Nothing Then
            txtAddress.Text = domURL
        End If
        ' These are wired with AddHandler, so they must not also carry a Handles clause or they
        ' would fire twice.
        AddHandler lvStyles.KeyUp, AddressOf lvStyles_KeyUp
        AddHandler lvStyles.DoubleClick, AddressOf lvStyles_DoubleClick
    End Sub

    ''' <summary>
    ''' Returns a referenced bitmap in the My resources by their name
    ''' </summary>
    ''' <param name="name">The name of bitmap in the My resources to return</param>
    ''' <returns>If successful, the image; otherwise, null</returns>
    Private Function _getResBitmap(ByVal name As String) As Bitmap
        Try
            ' A name not in the resources gives Nothing. A resource that is not a bitmap fails the
            ' implicit cast and also ends in Nothing.
            Return My.Resources.ResourceManager.GetObject(name)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows or hides the waiting pointer for this form and its controls
    ''' </summary>
    ''' <param name="bShow">True to show the waiting cursor; False to hide it</param>
    Private Sub _showWaitCursor(ByVal bShow As Boolean)
        ' Both the form Cursor and UseWaitCursor are set so the child controls show the wait
        ' pointer too.
        If bShow = True Then
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If
    End Sub

    ''' <summary>
    ''' Populates the DOM information for the web page manually by iterating the elements
    ''' </summary>
    ''' <param name="domdoc">The root object of WebBrowser.Document.DomDocument</param>
    ''' <param name="parentNode">The parent node to populate elements into</param>
    Private Sub _buildDOM(ByVal domdoc As Object, Optional ByVal parentNode As TreeNode = Nothing)
        Dim strElement As String = ""
        Dim nodeCurrent As TreeNode = Nothing

        ' "all" is a flat list in document order, so the tree shape is rebuilt by looking up each
        ' element's parent in domMap.
        For Each Element In domdoc.All
            strElement = ""
            nodeCurrent = Nothing

            ' Show the opening tag as a node
            strElement = "<" + CStr(Element.tagName) + ">"

            If parentNode Is Nothing Then
                nodeCurrent = parentNode
            Else
                ' A parent comes before its children in "all", so it is already mapped. Elements
                ' whose parent is not mapped hang directly under parentNode.
                If Element.parentNode IsNot Nothing _
                AndAlso domMap.Contains(Element.parentNode) Then
                    nodeCurrent = domMap.Item(Element.parentNode)
                Else
                    nodeCurrent = parentNode
                End If
            End If

            ' The label is outerHTML up to its first ">", e.g. "<a href=x>Link</a>" becomes "<a
            ' href=x>". If outerHTML fails, the plain "<TAG>" label stays.
            Try
                ' Show the outerHTML value, without it's children
                strElement = _
                    CStr( _
                        Element.outerHTML.Substring(0, Element.outerHTML.IndexOf(">") + 1) _
                    )
                ' outerHTML can start with a line break; only those two characters are dropped.
                If strElement.StartsWith(vbCrLf) = True Then
                    strElement = strElement.Substring(2)
                End If
            Catch
            End Try

            ' If display inner text is enabled show
            ' the innerText immediately...
            If (lblExpose.BorderStyle = Border3DStyle.SunkenOuter) Then
                Try
                    ' No innerText gives a self-closing label such as "<br />", except for "<!"
                    ' comments and doctypes. With text, "<p>" and "Hi" become "<p>Hi</P>".
                    If Element.innerText Is Nothing And Not (strElement.StartsWith("<!")) Then
                        ' Don't let elements with no text spill over to multiple lines
                        strElement = strElement.Replace(">", " />")
                    ElseIf Element.innerText IsNot Nothing Then
                        strElement &= _
                            Element.innerText + "</" + _
                            Element.tagName + ">"
                    End If
                Catch
                End Try
            End If

            ' The node's Tag holds the live element, which the attribute, edit and reload handlers
            ' all write through.
            nodeCurrent = nodeCurrent.Nodes.Add(strElement)
            With nodeCurrent
                .ContextMenuStrip = menuElement
                .Tag = Element
            End With
            ' Replaces an element's earlier entry, as when a reloaded element holds a frame.
            domMap(Element) = nodeCurrent
            elementCursor += 1
            ' Percentage of elements visited, e.g. 50 of 200 gives 25.
            prgStatus.Value = _
                CInt( _
                    Math.Round((elementCursor / elementCount) * 100) _
                )

            ' Check for iFrames or frames, and try to build their DOM
            If Element.tagName = "FRAME" Or _
                Element.tagName = "IFRAME" Then
                ' The frame's elements are added to the count before recursing, so the bar stays
                ' scaled. Frame contents nest under the frame's node. A frame whose document
                ' cannot be read, such as one from another site, is skipped.
                Try
                    elementCount += Element.contentWindow.document.all.length
                    _buildDOM(Element.contentWindow.document, nodeCurrent)
                Catch
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Populates the DOM information for the web page manually by iterating the elements
    ''' </summary>
    ''' <param name="elementNode">The treenode element to populate children for</param>
    Private Sub _buildDOM(ByVal elementNode As TreeNode)
        Dim strElement As String = ""
        Dim nodeCurrent As TreeNode = Nothing

        ' Walks only direct children and recurses per child, so a single subtree can be rebuilt
        ' after an edit.
        For Each Element In elementNode.Tag.children
            strElement = ""
            nodeCurrent = Nothing

            ' Show the opening tag as a node
            strElement = "<" + CStr(Element.tagName) + ">"

            Try
                ' Show the outerHTML value, without it's children
                strElement = _
                    CStr( _
                        Element.outerHTML.Substring(0, Element.outerHTML.IndexOf(">") + 1) _
                    )
                If strElement.StartsWith(vbCrLf) = True Then
                    strElement = strElement.Substring(2)
                End If
            Catch
            End Try

            ' If display inner text is enabled show
            ' the innerText immediately...
            If (lblExpose.BorderStyle = Border3DStyle.SunkenOuter) Then
                Try
                    If Element.innerText Is Nothing And Not (strElement.StartsWith("<!")) Then
                        ' Don't let elements with no text spill over to multiple lines
                        strElement = strElement.Replace(">", " />")
                    ElseIf Element.innerText IsNot Nothing Then
                        strElement &= _
                            Element.innerText + "</" + _
                            Element.tagName + ">"
                    End If
                Catch
                End Try
            End If

            nodeCurrent = elementNode.Nodes.Add(strElement)
            With nodeCurrent
                .ContextMenuStrip = menuElement
                .Tag = Element
            End With
            ' The element may still map to a node that was just cleared; the entry is replaced so
            ' lookups reach the new node.
            If domMap.Contains(Element) Then
                domMap.Remove(Element)
            End If
            domMap.Add(Element, nodeCurrent)
            elementCursor += 1
            prgStatus.Value = _
                CInt(Math.Round((elementCursor / elementCount) * 100))

            ' Check for iFrames or frames, and try to build their DOM
            If Element.tagName = "FRAME" Or _
                Element.tagName = "IFRAME" Then
                ' A frame whose document cannot be read is skipped, and the rest of the subtree
                ' still builds.
                Try
                    elementCount += Element.contentWindow.document.all.length
                    _buildDOM(Element.contentWindow.document, nodeCurrent)
                Catch
                End Try
            End If

            Try
                If Element.children.length > 0 Then
                    ' Children are counted before descending so the percentage covers them.
                    elementCount += Element.children.length
                    _buildDOM(nodeCurrent)
                End If
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Returns the treenode whose text contains the value specified
    ''' </summary>
    ''' <param name="nodeText">The text to search for</param>
    ''' <returns>If found, an instance of the treenode; otherwise, Nothing</returns>
    Private Function _findNodeText(ByVal nodeText As String, Optional ByVal nodeParent As TreeNode = Nothing) As TreeNode
        ' Depth-first, case-sensitive search. It starts with the children of nodeParent, not
        ' nodeParent itself, and returns the first node whose text contains nodeText.
        Dim nodeReturn As TreeNode = Nothing
        Dim nodeList As TreeNodeCollection = Nothing

        If nodeParent Is Nothing Then
            nodeList = tvSpy.Nodes
        Else
            nodeList = nodeParent.Nodes
        End If

        For Each n As TreeNode In nodeList
            If n.Text.Contains(nodeText) = True Then
                nodeReturn = n
                Exit For
            End If

            If n.GetNodeCount(False) > 0 Then
                nodeReturn = _findNodeText(nodeText, n)
                If nodeReturn IsNot Nothing Then
                    Exit For
                End If
            End If
        Next

        Return nodeReturn
    End Function

    ''' <summary>
    ''' Tidies up resources used by this form
    ''' </summary>
    Private Sub frmDOMSpy_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The capture only exists while the finder is on; the cursor bitmaps are loaded in Load.
        If browserCapture IsNot Nothing Then
            browserCapture.Dispose()
        End If
        cursorOff.Dispose()
        cursorOn.Dispose()
    End Sub

    ''' <summary>
    ''' Initializes the form
    ''' </summary>
    Private Sub frmDOMSpy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim winLabel As New clsWindowObject(lblURL.Handle)
        Dim winText As New clsWindowObject(txtAddress.Handle)
        Dim winButton As New clsWindowObject(btnURL.Handle)
        Dim winTab As New clsWindowObject(tabDOMSpy.Handle)

        ' Emulate parentage between tabpage and other controls
        winLabel.Parent = winTab
        winText.Parent = winTab
        winButton.Parent = winTab
        ' The label starts 10 pixels past the headers, e.g. at 202, with the text box and button
        ' following it left to right.
        xOffset = tabDOMSpy.ItemSize.Width * tabDOMSpy.TabPages.Count
        lblURL.Left = xOffset + 10
        lblURL.Top = 0
        txtAddress.Left = lblURL.Left + lblURL.Width
        txtAddress.Top = 0
        btnURL.Left = txtAddress.Left + txtAddress.Width
        btnURL.Top = 0

        ' Shift the offset down to the left of the tab
        ' controls and align them
        frmDOMSpy_Resize(sender, e)

        tvSpy.Nodes.Add("No URL entered")
        ' DocumentText loads as about:blank, which DocumentCompleted skips, so this placeholder is
        ' never parsed into the tree.
        browserMain.DocumentText = GetResourceString("web_blank")

        cursorOn = _getResBitmap("cursor_on")
        cursorOff = _getResBitmap("cursor_off")

        ' Set the minimum width of the inspect panel
        spyContainer.Panel2MinSize = spyContainer.Panel2.Width
    End Sub

    ''' <summary>
    ''' Activates the form's controls
    ''' </summary>
    Private Sub frmDOMSpy_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtAddress.Focus()
        If txtAddress.Text <> "" Then
            ' Passing Nothing makes the KeyDown handler act as if Enter was pressed.
            txtAddress_KeyDown(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Aligns the tab control objects on the page with their parent
    ''' </summary>
    Private Sub frmDOMSpy_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The text box fills the strip after the headers. Example: 504 - 40 - 28 - 192 - 12 = 232.
        txtAddress.Width = tabDOMSpy.Width - lblURL.Width - btnURL.Width - xOffset - 12
        btnURL.Left = txtAddress.Left + txtAddress.Width
        ssMain.ShowItemToolTips = Me.WindowState <> FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Sets focus to the URL textbox on the control
    ''' </summary>
    Private Sub lblURL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblURL.Click
        txtAddress.Focus()
        txtAddress.SelectAll()
    End Sub

    ''' <summary>
    ''' Checks that the user hit ENTER and loads the typed URL
    ''' </summary>
    Private Sub txtAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddress.KeyDown
        ' Nothing comes from Shown; only Enter triggers a load from the keyboard.
        If e Is Nothing Or (e IsNot Nothing AndAlso e.KeyCode = Keys.Enter) Then
            btnURL_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Starts loading of the typed URL
    ''' </summary>
    Private Sub btnURL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnURL.Click
        If txtAddress.Text.Trim = "" Then
            MessageBox.Show("Please type the URL.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtAddress.Focus()
            Return
        End If

        ' Clears the coordinates the finder left in the status text.
        If lblCursor.BorderStyle = Border3DStyle.SunkenOuter Then
            lblStatus.Text = "Ready"
        End If

        ' Navigate returns before loading; the tree is filled later in DocumentCompleted. The root
        ' added here becomes Nodes(0) there.
        browserMain.Navigate(txtAddress.Text)
        tvSpy.Nodes.Clear()
        ' A reload still loading gives way, so the new page fills the new root.
        reloadNode = Nothing
        With tvSpy.Nodes.Add("URL: " + txtAddress.Text)
            .ContextMenuStrip = menuURL
            .Tag = txtAddress.Text
        End With

        lvAttribs.Items.Clear()
        lvStyles.Items.Clear()

        ' A fresh map per navigation so old elements are not hit by the picker or by relabelling.
        domMap = New Hashtable

        If tabDOMSpy.SelectedTab.Name = "pageSpy" Then
            tvSpy.Focus()
        ElseIf tabDOMSpy.SelectedTab.Name = "pageView" Then
            browserMain.Focus()
        End If
    End Sub

    ''' <summary>
    ''' After loading is complete, opens the DOM for analysis
    ''' </summary>
    Private Sub browserMain_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles browserMain.DocumentCompleted
        ' about: and javascript: URLs are ignored. DocumentCompleted also fires per frame, and the
        ' ReadyState check builds only once the whole page is complete.
        If Not (e.Url.ToString.Contains("about:")) And _
        Not (e.Url.ToString.Contains("javascript:")) Then
            txtAddress.Text = e.Url.ToString()
            If browserMain.ReadyState = WebBrowserReadyState.Complete Then
                lblStatus.Text = "Loading DOM..."
                ' Lets the status text paint before the long synchronous build.
                Application.DoEvents()

                _showWaitCursor(True)
                ' Restarting pushes the 3-second end-of-load tick past the last completed
                ' document.
                timerComplete.Stop()
                timerComplete.Start()

                ' The root is chosen in order: a pending reload node, then the empty root from
                ' btnURL_Click, otherwise a new root. A new root is needed when a page loads by
                ' clicking inside the browser.
                Dim parentNode As TreeNode = tvSpy.Nodes(0)
                If reloadNode IsNot Nothing Then
                    parentNode = reloadNode
                    reloadNode = Nothing
                ElseIf parentNode.GetNodeCount(False) > 0 Then
                    parentNode = tvSpy.Nodes.Add("URL: " + e.Url.ToString())
                End If
                With parentNode
                    .ContextMenuStrip = menuURL
                    .Tag = txtAddress.Text
                End With

                elementCursor = 0
                ' Starts with the top document only; frames add their own counts as they are
                ' reached.
                elementCount = browserMain.Document.DomDocument.all.length
                prgStatus.Value = 0
                prgStatus.Visible = True

                _buildDOM( _
                    browserMain.Document.DomDocument, parentNode _
                )

                parentNode.EnsureVisible()
                tvSpy.SelectedNode = parentNode
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the loading message to the user
    ''' </summary>
    Private Sub browserMain_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles browserMain.Navigating
        If Not (e.Url.ToString.Contains("about:")) And _
        Not (e.Url.ToString.Contains("javascript:")) Then
            lblStatus.Text = "Loading web page..."
        End If
    End Sub

    Private Sub spyContainer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles spyContainer.SplitterMoved
        spyContainer.Panel2.Refresh()
    End Sub

    ''' <summary>
    ''' Retrieves the properties for the selected item
    ''' </summary>
    Private Sub tvSpy_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvSpy.AfterSelect
        lvAttribs.Items.Clear()
        lvStyles.Items.Clear()

        If tvSpy.SelectedNode IsNot Nothing _
            AndAlso tvSpy.SelectedNode.Tag IsNot Nothing Then
            Try
                ' Get attribs
                For Each prop In tvSpy.SelectedNode.Tag.attributes
                    With lvAttribs.Items.Add(prop.Name)
                        .SubItems.Add(prop.Value)
                    End With
                Next

                ' Get styles
                If lvAttribs.Items.Count > 0 Then
                    Dim html As New clsHTMLStyles(tvSpy.SelectedNode.Tag)
                    For Each style As String In html.Styles
                        With lvStyles.Items.Add(style)
                            .SubItems.Add(html.Style(style))
                        End With
                    Next
                End If
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gives focus to the URL textbox when the root node
    ''' "No URL entered" is double clicked.
    ''' </summary>
    Private Sub tvSpy_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSpy.DoubleClick
        If tvSpy.SelectedNode IsNot Nothing Then
            ' Must match the placeholder text added in Load and mnuRemove_Click.
            If tvSpy.SelectedNode.Text = "No URL entered" Then
                txtAddress.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks if the user wants to find nodes on the DOM spy
    ''' </summary>
    Private Sub tvSpy_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvSpy.KeyUp
        If e.KeyCode = Keys.F3 Then
            ' A Nothing argument tells lblFind_Click to reuse the last search term without
            ' prompting.
            lblFind_Click(sender, Nothing)
        End If
    End Sub

    Private Sub tvSpy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvSpy.MouseDown
        ' The right-clicked node is selected before its popup opens; the popup handlers read it.
        Dim tNode As TreeNode = tvSpy.GetNodeAt(e.Location)
        If (e.Button = MouseButtons.Right AndAlso tNode IsNot Nothing) Then
            tvSpy.SelectedNode = tNode
        End If
    End Sub

    ''' <summary>
    ''' Shows an edit box for an attribute
    ''' </summary>
    Private Sub lvAttribs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvAttribs.DoubleClick
        If lvAttribs.SelectedItems.Count > 0 Then
            Dim edit As New clsEditDialog( _
                Me _
            )
            edit.InputText = lvAttribs.SelectedItems(0).SubItems(1).Text
            edit.Show( _
                "Edit attribute '" + lvAttribs.SelectedItems(0).Text + "'" _
            )
            If edit.Aborted = False Then
                If tvSpy.SelectedNode IsNot Nothing AndAlso _
                tvSpy.SelectedNode.Tag IsNot Nothing Then
                    Try
                        ' Writes the live DOM attribute first; the list cell changes only if that
                        ' succeeds.
                        tvSpy.SelectedNode.Tag.attributes( _
                            lvAttribs.SelectedItems(0).Text _
                        ).Value = edit.OutputText
                        lvAttribs.SelectedItems(0).SubItems(1).Text = edit.OutputText
                    Catch ex As Exception
                        MessageBox.Show( _
                            "Error: " + ex.Message, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error _
                        )
                    End Try
                End If
            End If
        End If
    End Sub

    Private Sub lvAttribs_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvAttribs.KeyUp
        If e.KeyCode = Keys.Delete And _
        lvAttribs.SelectedItems.Count > 0 Then
            Try
                ' Delete empties the value; the attribute itself stays on the element.
                tvSpy.SelectedNode.Tag.attributes( _
                    lvAttribs.SelectedItems(0).Text _
                ).Value = ""
                lvAttribs.SelectedItems(0).SubItems(1).Text = ""
            Catch ex As Exception
                MessageBox.Show( _
                    "Error: " + ex.Message, Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error _
                )
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows an edit box for a style
    ''' </summary>
    Private Sub lvStyles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If lvStyles.SelectedItems.Count > 0 Then
            Dim edit As New clsEditDialog( _
                Me _
            )
            edit.InputText = lvStyles.SelectedItems(0).SubItems(1).Text
            edit.Show( _
                "Edit style '" + lvStyles.SelectedItems(0).Text + "'" _
            )
            If edit.Aborted = False Then
                If tvSpy.SelectedNode IsNot Nothing AndAlso _
                tvSpy.SelectedNode.Tag IsNot Nothing Then
                    Try
                        ' Writes the element's style first; the list cell changes only if that
                        ' succeeds.
                        Dim html As New clsHTMLStyles(tvSpy.SelectedNode.Tag)
                        html(lvStyles.SelectedItems(0).Text) = edit.OutputText
                        lvStyles.SelectedItems(0).SubItems(1).Text = edit.OutputText
                    Catch ex As Exception
                        MessageBox.Show( _
                            "Error: " + ex.Message, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error _
                        )
                    End Try
                End If
            End If
        End If
    End Sub

    Private Sub lvStyles_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete And _
        lvStyles.SelectedItems.Count > 0 Then
            Try
                ' Delete empties the style's value on the element.
                Dim html As New clsHTMLStyles(tvSpy.SelectedNode.Tag)
                html(lvStyles.SelectedItems(0).Text) = ""
                lvStyles.SelectedItems(0).SubItems(1).Text = ""
            Catch ex As Exception
                MessageBox.Show( _
                    "Error: " + ex.Message, Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error _
                )
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Ensure that the headers in columns are aligned with the width of
    ''' the listview
    ''' </summary>
    Private Sub lvAttribs_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvAttribs.Resize
        If lvAttribs.Columns.Count > 0 Then
            ' Two equal columns 10 pixels under half the width, e.g. 140 wide gives 60 each.
            Dim colWidth As Integer = _
                lvAttribs.Width / lvAttribs.Columns.Count - 10
            lvAttribs.Columns(0).Width = colWidth
            lvAttribs.Columns(1).Width = colWidth
        End If
    End Sub

    ''' <summary>
    ''' Ensure that the headers in columns are aligned with the width of
    ''' the listview
    ''' </summary>
    Private Sub lvStyles_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvStyles.Resize
        If lvStyles.Columns.Count > 0 Then
            Dim colWidth As Integer = _
                lvStyles.Width / lvStyles.Columns.Count - 10
            lvStyles.Columns(0).Width = colWidth
            lvStyles.Columns(1).Width = colWidth
        End If
    End Sub

    Private Sub lblCursor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCursor.Click
        If browserCapture Is Nothing Then
            lblCursor.Image = cursorOn
            lblCursor.BorderStyle = Border3DStyle.SunkenOuter

            ' CopyFromScreen copies what is on screen, so the browser must still be visible here.
            ' It is hidden only after the copy.
            Dim ptSrc As Point = pageView.PointToScreen(browserMain.Location)
            Dim gMask As Graphics
            Dim gSrc As Graphics = Me.CreateGraphics
            ' The capture matches picMask, which covers the same area as the browser, so picked
            ' points map straight onto the page.
            browserCapture = New Bitmap(picMask.Width, picMask.Height, gSrc)
            Dim gTgt As Graphics = Graphics.FromImage(browserCapture)
            gTgt.CopyFromScreen(ptSrc.X, ptSrc.Y, 0, 0, New Size(picMask.Width, picMask.Height))
            browserMain.Visible = False
            picMask.Visible = True
            ' Lets the mask show before drawing on it; Paint redraws the capture afterwards.
            Application.DoEvents()

            ' For some reason it cannot jot down DrawImage in the capturing loop
            gMask = picMask.CreateGraphics
            gMask.DrawImage(browserCapture, New Point(0, 0))
            gMask.Dispose()
            gTgt.Dispose()
            gSrc.Dispose()
        Else
            browserCapture.Dispose()
            browserCapture = Nothing

            lblCursor.Image = cursorOff
            lblCursor.BorderStyle = Border3DStyle.RaisedOuter
            picMask.Visible = False
            browserMain.Visible = True
            lblStatus.Text = "Ready"
        End If
    End Sub

    Private Sub lblExpose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExpose.Click
        ' The border style is the only record of this toggle; the tree builders read it too.
        If lblExpose.BorderStyle = Border3DStyle.RaisedOuter Then
            lblExpose.BorderStyle = Border3DStyle.SunkenOuter
        Else
            lblExpose.BorderStyle = Border3DStyle.RaisedOuter
        End If

        ' With no page loaded only the toggle changes.
        If domMap Is Nothing Then Return

        elementCursor = 0
        elementCount = domMap.Count
        prgStatus.Value = 0
        prgStatus.Visible = True

        _showWaitCursor(True)
        Dim de As DictionaryEntry
        Dim strElement As String
        Dim htmlElement As Object
        Dim nodeElement As TreeNode
        ' Relabels existing nodes in place without rebuilding the tree; one failing element does
        ' not stop the rest.
        For Each de In domMap
            Try
                htmlElement = de.Key
                nodeElement = DirectCast(de.Value, TreeNode)

                ' Show the opening tag as a node
                strElement = "<" + CStr(htmlElement.tagName) + ">"

                Try
                    ' Show the outerHTML value, without it's children
                    strElement = _
                        CStr( _
                            htmlElement.outerHTML.Substring( _
                                0, htmlElement.outerHTML.IndexOf(">") + 1) _
                        )
                    If strElement.StartsWith(vbCrLf) = True Then
                        strElement = strElement.Substring(2)
                    End If
                Catch
                End Try

                ' If display inner text is enabled show
                ' the innerText immediately...
                If (lblExpose.BorderStyle = Border3DStyle.SunkenOuter) Then
                    Try
                        If htmlElement.innerText Is Nothing And Not (strElement.StartsWith("<!")) Then
                            ' Don't let elements with no text spill over to multiple lines
                            strElement = strElement.Replace(">", " />")
                        ElseIf htmlElement.innerText IsNot Nothing Then
                            strElement &= _
                                htmlElement.innerText + "</" + _
                                htmlElement.tagName + ">"
                        End If
                    Catch
                    End Try
                End If

                nodeElement.Text = strElement
            Catch
            End Try
            elementCursor += 1
            prgStatus.Value = CInt( _
                Math.Round((elementCursor / elementCount) * 100) _
            )
        Next

        _showWaitCursor(False)
        prgStatus.Visible = False
    End Sub

    ''' <summary>
    ''' Provides the text searching function for the DOM spy treeview
    ''' </summary>
    Private Sub lblFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFind.Click
        ' Remembers the last search term between calls. It is cleared when nothing is found, so
        ' the next F3 prompts again.
        Static strFind As String = ""
        Dim strPrompt As String = ""

        ' Detect from the command context menu's click event firing
        If e Is Nothing And Not (strFind = "") Then
            strPrompt = strFind
        Else
            strPrompt = InputBox( _
                "Enter the text to find:", _
                Application.ProductName, _
                strFind, -1, -1 _
            )
        End If

        If strPrompt <> "" Then
            Dim nodeFound As TreeNode
            ' The search covers only the descendants of the selected node. After a match that node
            ' becomes selected, so a repeat searches inside it.
            Dim nodeParent As TreeNode = tvSpy.SelectedNode
            If nodeParent Is Nothing Then
                nodeParent = tvSpy.Nodes(0)
            End If
            _showWaitCursor(True)
            nodeFound = _findNodeText(strPrompt, nodeParent)
            _showWaitCursor(False)

            If nodeFound IsNot Nothing Then
                nodeFound.EnsureVisible()
                tvSpy.SelectedNode = nodeFound
            Else
                MessageBox.Show( _
                    "Cannot find """ + strPrompt + """", _
                    Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information _
                )
                strPrompt = ""
            End If
        End If

        strFind = strPrompt
    End Sub

    Private Sub picMask_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMask.MouseClick
        ' picMask overlays the browser exactly, so its mouse position is a document client point.
        Dim element As HtmlElement = _
            browserMain.Document.GetElementFromPoint(e.Location)

        If element IsNot Nothing AndAlso domMap IsNot Nothing _
            AndAlso domMap.Contains(element.DomElement) Then
            ' Finder mode is always on here, so this click turns it off in both branches.
            lblCursor.PerformClick()
            tabDOMSpy.SelectedTab = pageSpy
            Dim nodeElement As TreeNode = _
                DirectCast(domMap.Item(element.DomElement), TreeNode)

            nodeElement.EnsureVisible()
            tvSpy.SelectedNode = nodeElement
            tvSpy.Focus()
        Else
            lblCursor.PerformClick()
        End If
    End Sub

    Private Sub picMask_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMask.MouseMove
        ' Redrawing the capture first erases the previous crosshair.
        If browserCapture IsNot Nothing Then
            Dim g As Graphics = picMask.CreateGraphics
            g.DrawImage(browserCapture, New Point(0, 0))
            g.DrawLine(Pens.Black, 0, e.Y, picMask.Width, e.Y)
            g.DrawLine(Pens.Black, e.X, 0, e.X, picMask.Height)
            g.Dispose()

            lblStatus.Text = "(" + e.X.ToString + ", " + e.Y.ToString + ")"
        End If
    End Sub

    Private Sub picMask_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picMask.Paint
        If browserCapture IsNot Nothing Then
            e.Graphics.DrawImage(browserCapture, New Point(0, 0))
        End If
    End Sub

    ''' <summary>
    ''' Runs 3 seconds after the last completed document; it expands a page root, the only nodes
    ''' whose Tag is a String.
    ''' </summary>
    Private Sub timerComplete_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerComplete.Tick
        timerComplete.Stop()
        prgStatus.Visible = False
        _showWaitCursor(False)
        lblStatus.Text = "Loading complete."
        If tvSpy.SelectedNode IsNot Nothing Then
            If TypeOf (tvSpy.SelectedNode.Tag) Is String Then
                tvSpy.SelectedNode.Expand()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables availability of features based on which tab is in use
    ''' </summary>
    Private Sub tabDOMSpy_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabDOMSpy.Selected
        ' Find and text display apply to the tree, the finder only to the web view.
        If e.Action = TabControlAction.Selected Then
            lblFind.Enabled = e.TabPage.Name = pageSpy.Name
            lblExpose.Enabled = e.TabPage.Name = pageSpy.Name
            lblCursor.Enabled = e.TabPage.Name = pageView.Name
        End If
        If lblCursor.BorderStyle = Border3DStyle.SunkenOuter Then
            lblStatus.Text = "Ready"
        End If
    End Sub

    Private Sub mnuReload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReload.Click
        ' Only page roots carry a String Tag (the URL); element nodes hold DOM objects.
        If TypeOf (tvSpy.SelectedNode.Tag) Is String Then
            tvSpy.SelectedNode.Nodes.Clear()

            browserMain.Navigate(tvSpy.SelectedNode.Tag)
            ' DocumentCompleted runs later on this thread, so reloadNode is set before it is read.
            reloadNode = tvSpy.SelectedNode
        End If
    End Sub

    Private Sub mnuRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        tvSpy.Nodes.Remove(tvSpy.SelectedNode)
        If tvSpy.GetNodeCount(False) = 0 Then
            domMap = Nothing
            tvSpy.Nodes.Add("No URL entered")
            browserMain.DocumentText = GetResourceString("web_blank")
            lblStatus.Text = "Ready"
        End If
    End Sub

    Private Sub mnuEditText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditText.Click
        ' menuElement is only attached to element nodes, so a non-Nothing Tag here is a DOM
        ' element.
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub

        Dim edit As New clsEditDialog(Me)
        edit.InputText = tvSpy.SelectedNode.Tag.innerText
        edit.Show("Edit InnerText")
        Try
            If edit.Aborted = False Then
                tvSpy.SelectedNode.Tag.innerText = edit.OutputText
                ' Reload refreshes the label and rebuilds the children from the edited element.
                mnuReloadElement.PerformClick()
            End If
        Catch ex As Exception
            MessageBox.Show( _
                "Error: " + ex.Message, Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Error _
            )
        End Try
    End Sub

    Private Sub mnuEditHTML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditHTML.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub

        Dim edit As New clsEditDialog(Me)
        ' Setting innerHTML replaces the children, so the old child nodes must be rebuilt by the
        ' reload below.
        edit.InputText = tvSpy.SelectedNode.Tag.innerHTML
        edit.Show("Edit InnerHTML")
        Try
            If edit.Aborted = False Then
                tvSpy.SelectedNode.Tag.innerHTML = edit.OutputText
                mnuReloadElement.PerformClick()
            End If
        Catch ex As Exception
            MessageBox.Show( _
                "Error: " + ex.Message, Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Error _
            )
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the element
    ''' </summary>
    Private Sub mnuReloadElement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReloadElement.Click
        If tvSpy.SelectedNode.Tag Is Nothing Then Exit Sub
        Dim strElement As String
        Dim htmlElement As Object = tvSpy.SelectedNode.Tag

        ' Show the opening tag as a node
        strElement = "<" + CStr(htmlElement.tagName) + ">"

        Try
            ' Show the outerHTML value, without it's children
            strElement = _
                CStr( _
                    htmlElement.outerHTML.Substring( _
                        0, htmlElement.outerHTML.IndexOf(">") + 1) _
                )
            If strElement.StartsWith(vbCrLf) = True Then
                strElement = strElement.Substring(2)
            End If
        Catch
        End Try

        ' If display inner text is enabled show
        ' the innerText immediately...
        If (lblExpose.BorderStyle = Border3DStyle.SunkenOuter) Then
            Try
                ' This is not limited to elements without a "<!" label, unlike the tree builders.
                If htmlElement.innerText Is Nothing Then
                    ' Don't let elements with no text spill over to multiple lines
                    strElement = strElement.Replace(">", " />")
                ElseIf htmlElement.innerText IsNot Nothing Then
                    strElement &= _
                        htmlElement.innerText + "</" + _
                        htmlElement.tagName + ">"
                End If
            Catch
            End Try
        End If

        tvSpy.SelectedNode.Text = strElement
        ' Cleared before rebuilding; _buildDOM repoints the domMap entries to the new nodes.
        tvSpy.SelectedNode.Nodes.Clear()

        elementCursor = 0
        ' Only direct children are counted at first; deeper levels add to the count as they are
        ' reached.
        elementCount = htmlElement.children.length
        prgStatus.Value = 0
        prgStatus.Visible = True

        _showWaitCursor(True)
        _buildDOM(tvSpy.SelectedNode)
        _showWaitCursor(False)
        prgStatus.Visible = False
    End Sub
End Class
