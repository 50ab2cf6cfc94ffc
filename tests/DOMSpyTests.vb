Imports System.IO
Imports javaSpy

''' <summary>
''' Each test gets a new instance, and so a new temporary folder holding the page and its frame
''' file, plus a DOM Spy form opened through the main form's menu item. Dispose closes the forms and
''' then deletes the folder together with everything in it.
''' </summary>
Public Class DOMSpyTests
    Implements IDisposable

    ''' <summary>
    ''' A random name under the temp path keeps each instance's folder apart. Field initializers run
    ''' before the body of New, so the folder already exists when New writes into it.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
    Private ReadOnly page As String = Path.Combine(folder, "index.html")
    ''' <summary>
    ''' The form is reached the way a user reaches it, through the main form's menu item. That is
    ''' why MainForm() is cast to frmMain, to get at mnuDOMSpy.
    ''' </summary>
    Private ReadOnly frm As frmDOMSpy = OpenFromMenu(Of frmDOMSpy)(CType(MainForm(), frmMain).mnuDOMSpy)

    Public Sub New()
        ' The page has a head, a heading with an id and two inline styles, a div holding two
        ' paragraphs (the first with a nested bold), and an iframe. The tests below assert this
        ' exact shape and these exact attribute texts, so any edit here must be matched in their
        ' expected labels.
        File.WriteAllText(page, "<html><head><title>Test page</title></head><body>" &
                          "<h1 id=""title"" style=""color: red; font-size: 20px"">Hello DOM</h1>" &
                          "<div class=""box""><p>First <b>bold</b> para</p><p id=""second"">Second para</p></div>" &
                          "<iframe src=""frame.html""></iframe></body></html>")
        ' The frame file sits beside index.html, so the iframe's relative src resolves to it.
        File.WriteAllText(Path.Combine(folder, "frame.html"), "<html><body><span id=""inner"">Inside the frame</span></body></html>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        ' True makes the delete recursive, so the page, the frame file and the folder all go.
        Directory.Delete(folder, True)
    End Sub

    Private Function Load() As TreeNode
        frm.txtAddress.Text = New Uri(page).AbsoluteUri
        frm.btnURL.PerformClick()
        ' The root node gets children only once the document has been read, so the helper waits
        ' for them and fails the test if WaitFor gives False. It then returns that root, whose
        ' only child is the html element.
        Assert.True(WaitFor(Function() frm.tvSpy.Nodes(0).Nodes.Count > 0))
        Return frm.tvSpy.Nodes(0)
    End Function

    ''' <summary>The node of the first element whose label starts so.</summary>
    Private Function NodeOf(ByVal label As String) As TreeNode
        ' StartsWith lets a prefix such as "<h1" stand for a whole label. First throws when
        ' nothing matches, so an element missing from the tree fails the test at once.
        Return AllNodes(frm.tvSpy.Nodes).First(Function(n) n.Text.StartsWith(label))
    End Function

    Private Shared Function Labels(ByVal node As TreeNode) As String()
        Return node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
    End Function

    Private Shared Function Values(ByVal list As ListView) As Dictionary(Of String, String)
        ' The dictionary is keyed by the row's first column and holds its second column as the
        ' value. ToDictionary throws on a duplicate name.
        Return list.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text, Function(i) i.SubItems(1).Text)
    End Function

    ''' <summary>Shows a list's tab, as a user must, and selects its row by name.</summary>
    Private Sub SelectRow(ByVal list As ListView, ByVal name As String)
        ' The CType throws unless the list sits directly on a TabPage.
        frm.tabSpyProps.SelectedTab = CType(list.Parent, TabPage)
        ' Single fails the test when no row, or more than one row, has the name. The row stays
        ' selected afterwards, which the Delete-key steps below rely on.
        list.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = name).Selected = True
    End Sub

    ''' <summary>Double-clicks a list row and answers the edit dialog with the text.</summary>
    Private Sub EditRow(ByVal list As ListView, ByVal name As String, ByVal text As String)
        SelectRow(list, name)
        ' Raise calls the list's protected OnDoubleClick. The answer callback gets the edit
        ' dialog, puts the text in it and presses Save.
        DialogsOf(Sub() Raise(list, "OnDoubleClick", EventArgs.Empty), answer:=Sub(box)
                                                                              Dim edit As frmEditDialog = CType(box, frmEditDialog)
                                                                              edit.txtEdit.Text = text
                                                                              edit.btnSave.PerformClick()
                                                                          End Sub)
    End Sub

    <Fact>
    Public Sub LoadsThePageAndItsFrameIntoTheTree()
        Dim root As TreeNode = Load()
        Assert.Equal("URL: " & New Uri(page).AbsoluteUri, root.Text)
        ' Single asserts that the root holds exactly one node, the html element.
        Dim html As TreeNode = root.Nodes.Cast(Of TreeNode).Single
        Assert.Equal({"<head>", "<body>"}, Labels(html))
        ' html.Nodes(1) is body. Labels show each element's opening tag with its attributes
        ' exactly as written in the page.
        Assert.Equal({"<h1 id=""title"" style=""color: red; font-size: 20px"">", "<div class=""box"">", "<iframe src=""frame.html"">"}, Labels(html.Nodes(1)))
        ' The body's second child is the div, and its first child, the first paragraph, holds the
        ' bold element.
        Assert.Equal({"<p>", "<p id=""second"">"}, Labels(html.Nodes(1).Nodes(1)))
        Assert.Equal({"<b>"}, Labels(html.Nodes(1).Nodes(1).Nodes(0)))
        Dim frame As TreeNode = html.Nodes(1).Nodes(2)
        ' The span is found three levels below the iframe node, so the frame's own document is
        ' loaded into the tree under it.
        Assert.Equal("<span id=""inner"">", frame.Nodes(0).Nodes(0).Nodes(0).Text)
        ' The status text is checked with its own wait, so it is asserted only once loading has
        ' finished.
        Assert.True(WaitFor(Function() frm.lblStatus.Text = "Loading complete.", 6))
    End Sub

    <Fact>
    Public Sub AFrameThatCannotBeReadShowsItsErrorAndThePageLoads()
        ' The page is rewritten before Load, so the frame's src names a file that does not exist.
        File.WriteAllText(page, "<html><body><iframe src=""no-such-frame.html""></iframe></body></html>")
        Dim frame As TreeNode = Load().Nodes(0).Nodes(0).Nodes(0)
        Assert.Equal("<iframe src=""no-such-frame.html"">", frame.Text)
        ' lblExpose switches the labels between the opening tag alone and the element's full
        ' markup; the edit test below clicks it twice to show both states.
        frm.lblExpose.PerformClick()
        ' With full markup shown, the frame's error appears as a <p> node that names the missing
        ' file.
        Assert.Contains(AllNodes(frame.Nodes), Function(n) n.Text.StartsWith("<p>") AndAlso n.Text.Contains("no-such-frame.html"))
        Assert.True(WaitFor(Function() frm.lblStatus.Text = "Loading complete.", 6))
    End Sub

    <Fact>
    Public Sub AttributesAndStylesAreListedAndEdited()
        Load()
        Dim heading As TreeNode = NodeOf("<h1")
        ' Selecting a node fills both lists. Style names appear in camel case, so "font-size" is
        ' listed as "fontSize". A style the element does not set is listed with an empty value.
        frm.tvSpy.SelectedNode = heading
        Assert.Equal("title", Values(frm.lvAttribs)("id"))
        Assert.Equal("red", Values(frm.lvStyles)("color"))
        Assert.Equal("20px", Values(frm.lvStyles)("fontSize"))
        Assert.Equal("", Values(frm.lvStyles)("backgroundColor"))

        EditRow(frm.lvAttribs, "id", "heading")
        Assert.Equal("heading", Values(frm.lvAttribs)("id"))
        EditRow(frm.lvStyles, "color", "blue")
        Assert.Equal("blue", Values(frm.lvStyles)("color"))
        ' The edited style is written at the end of the style attribute, after font-size, as the
        ' expected markup shows.
        Assert.StartsWith("<h1 id=""heading"" style=""font-size: 20px; color: blue"">", heading.Tag.outerHTML)

        ' EditRow left the color row selected, so Delete clears that style.
        Raise(frm.lvStyles, "OnKeyUp", New KeyEventArgs(Keys.Delete))
        Assert.Equal("", Values(frm.lvStyles)("color"))
        SelectRow(frm.lvAttribs, "id")
        ' Deleting an attribute leaves it present but empty, as id="" in the markup shows.
        Raise(frm.lvAttribs, "OnKeyUp", New KeyEventArgs(Keys.Delete))
        Assert.StartsWith("<h1 id="""" style=""font-size: 20px"">", heading.Tag.outerHTML)

        ' One styles object sets a style and reads it back.
        Dim styles As New clsHTMLStyles(heading.Tag)
        styles("color") = "green"
        Assert.Equal("green", styles("color"))
    End Sub

    <Fact>
    Public Sub EditingInnerTextAndInnerHTMLRebuildsTheNode()
        Load()
        frm.lblExpose.PerformClick()
        Dim second As TreeNode = NodeOf("<p id=""second"">")
        ' With full markup shown, the label carries the inner text and the closing tag as the
        ' element's markup gives it.
        Assert.Equal("<p id=""second"">Second para</P>", second.Text)
        ' With the page selected, a right-click on the element makes the popup act on it.
        frm.tvSpy.SelectedNode = frm.tvSpy.Nodes(0)
        second.EnsureVisible()
        ' The point lies 2 pixels inside the node's bounds, so the right button lands on that
        ' node. EnsureVisible makes sure those bounds are on screen.
        Raise(frm.tvSpy, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, second.Bounds.X + 2, second.Bounds.Y + 2, 0))
        Assert.Same(second, frm.tvSpy.SelectedNode)
        DialogsOf(Sub() frm.mnuEditText.PerformClick(), answer:=Sub(box)
                                                                    Dim edit As frmEditDialog = CType(box, frmEditDialog)
                                                                    ' The dialog opens filled with the element's current
                                                                    ' inner text.
                                                                    Assert.Equal("Second para", edit.txtEdit.Text)
                                                                    edit.txtEdit.Text = "Changed"
                                                                    edit.btnSave.PerformClick()
                                                                End Sub)
        ' The label changes on the same TreeNode object, so the variable second still refers to
        ' it.
        Assert.Equal("<p id=""second"">Changed</P>", second.Text)

        Dim division As TreeNode = NodeOf("<div")
        frm.tvSpy.SelectedNode = division
        DialogsOf(Sub() frm.mnuEditHTML.PerformClick(), answer:=Sub(dialog)
                                                                    Dim edit As frmEditDialog = CType(dialog, frmEditDialog)
                                                                    edit.txtEdit.Text = "<span>one</span><i>two</i>"
                                                                    edit.btnSave.PerformClick()
                                                                End Sub)
        ' The new HTML replaces the div's children, and full markup is still shown.
        Assert.Equal({"<span>one</SPAN>", "<i>two</I>"}, Labels(division))

        frm.lblExpose.PerformClick()
        ' A second click on lblExpose brings the labels back to opening tags only.
        Assert.Equal({"<span>", "<i>"}, Labels(division))
    End Sub

    <Fact>
    Public Sub FindSelectsTheMatchingElement()
        Load()
        ' With the root selected, the search reaches the span inside the frame's document.
        ' DialogsOf's second argument is the answer to the prompt, and it returns the texts of the
        ' dialogs that were shown.
        frm.tvSpy.SelectedNode = frm.tvSpy.Nodes(0)
        Assert.Equal({"Enter the text to find:"}, DialogsOf(Sub() frm.lblFind.PerformClick(), "inner"))
        Assert.Equal("<span id=""inner"">", frm.tvSpy.SelectedNode.Text)
        ' A failed search shows a second message that names the text searched for.
        Assert.Equal({"Enter the text to find:", "Cannot find ""nothing here"""}, DialogsOf(Sub() frm.lblFind.PerformClick(), "nothing here"))
    End Sub

    <Fact>
    Public Sub ReloadAndRemoveAPage()
        Dim root As TreeNode = Load()
        ' The file is changed after the first load, so the reload can be told apart from it.
        File.WriteAllText(page, "<html><body><p>Reloaded</p></body></html>")
        frm.tvSpy.SelectedNode = root
        frm.mnuReload.PerformClick()
        ' The root's children are what the reload fills in again, so the test waits for them.
        Assert.True(WaitFor(Function() root.Nodes.Count > 0))
        Assert.Equal({"<p>"}, Labels(root.Nodes(0).Nodes(0)))
        frm.mnuRemove.PerformClick()
        ' Removing the only page leaves the placeholder node, the same one an empty address
        ' leaves.
        Assert.Equal({"No URL entered"}, frm.tvSpy.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
    End Sub

    <Fact>
    Public Sub FinderPicksTheElementUnderAPoint()
        Load()
        frm.tabDOMSpy.SelectedTab = frm.pageView
        ' lblCursor puts the picMask overlay over the page view.
        frm.lblCursor.PerformClick()
        Assert.True(frm.picMask.Visible)
        ' The page is drawn a line per element with text: the title, then the heading.
        Dim line As Integer = frm.browserMain.Font.Height + 2
        ' Half a line below the start of the second line lands inside the heading. For example, a
        ' font height of 15 gives a line of 17 and a y of 17 + 8 = 25, which lies within 17 to 33.
        Raise(frm.picMask, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, line + line \ 2, 0))
        ' Picking an element switches back to the spy tab, selects the element's node and hides
        ' the mask.
        Assert.Same(frm.pageSpy, frm.tabDOMSpy.SelectedTab)
        Assert.StartsWith("<h1", frm.tvSpy.SelectedNode.Text)
        Assert.False(frm.picMask.Visible)
    End Sub

    <Fact>
    Public Sub AnEmptyAddressIsRefused()
        ' An address of only a space is refused like an empty one, and the placeholder node stays.
        frm.txtAddress.Text = " "
        Assert.Equal({"Please type the URL."}, DialogsOf(Sub() frm.btnURL.PerformClick()))
        Assert.Equal("No URL entered", frm.tvSpy.Nodes(0).Text)
    End Sub
End Class
