' Stand-in for the WebBrowser control and its HtmlDocument and HtmlElement, compiled where
' Windows is absent: Mono's WebBrowser has no engine here and never completes a document. These
' types have the framework's full names, so the program's declarations name them. The control
' loads file: and http://localhost URLs and DocumentText with HtmlAgilityPack, raises Navigating
' and DocumentCompleted, draws the page plainly (each element's own text, top to bottom) and
' answers GetElementFromPoint from what it drew. Its DOM objects (DomDocument, DomElement and
' the rest) answer the late-bound members that DOM Spy and its style reader call.
Imports System.Dynamic
Imports System.Net
Imports HtmlAgilityPack

Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Public Event Navigating As WebBrowserNavigatingEventHandler
        Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler

        Private _document As HtmlDocument = Nothing
        ''' <summary>Each drawn line of text and the element it belongs to.</summary>
        Private ReadOnly _lines As New List(Of KeyValuePair(Of Rectangle, DomElement))

        Public Property AllowWebBrowserDrop As Boolean = True
        Public Property ScriptErrorsSuppressed As Boolean
        Public ReadOnly Property ReadyState As WebBrowserReadyState = WebBrowserReadyState.Uninitialized

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = SystemColors.Window
        End Sub

        Public ReadOnly Property Document As HtmlDocument
            Get
                Return _document
            End Get
        End Property

        ''' <summary>Starts loading the URL; the page is read and reported after this returns.</summary>
        Public Sub Navigate(ByVal urlString As String)
            Dim url As Uri = Nothing
            If Not Uri.TryCreate(urlString, UriKind.Absolute, url) Then url = New Uri("http://" & urlString)
            _load(url, Function() _read(url))
        End Sub

        Public WriteOnly Property DocumentText As String
            Set(ByVal value As String)
                _load(New Uri("about:blank"), Function() value)
            End Set
        End Property

        ''' <summary>
        ''' The text of a file: or http: URL, or a page that tells why it can't be read; other hosts
        ''' than this machine are not reached.
        ''' </summary>
        Friend Shared Function _read(ByVal url As Uri) As String
            Try
                If url.IsFile Then Return IO.File.ReadAllText(url.LocalPath)
                If Not url.IsLoopback Then Throw New WebException("Only pages on this machine can be loaded here.")
                Using client As New WebClient
                    Return client.DownloadString(url)
                End Using
            Catch ex As Exception
                Return "<html><body><p>" & HtmlEntity.Entitize(ex.Message) & "</p></body></html>"
            End Try
        End Function

        Private Sub _load(ByVal url As Uri, ByVal source As Func(Of String))
            _ReadyState = WebBrowserReadyState.Loading
            RaiseEvent Navigating(Me, New WebBrowserNavigatingEventArgs(url, ""))
            BeginInvoke(New Action(Sub()
                                       _document = New HtmlDocument(New DomDocument(source(), url), Me)
                                       _layout()
                                       _ReadyState = WebBrowserReadyState.Complete
                                       RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(url))
                                   End Sub))
        End Sub

        ''' <summary>Gives each element with text of its own a line, frames' contents indented.</summary>
        Private Sub _layout()
            _lines.Clear()
            Dim lineHeight As Integer = Font.Height + 2
            Dim place As Action(Of DomDocument, Integer) = Nothing
            place = Sub(doc, indent)
                        For Each element As DomElement In doc.all
                            If element.OwnText <> "" Then
                                _lines.Add(New KeyValuePair(Of Rectangle, DomElement)(New Rectangle(indent, _lines.Count * lineHeight, Math.Max(Width - indent, 1), lineHeight), element))
                            End If
                            If element.Frame IsNot Nothing Then place(element.Frame, indent + 20)
                        Next
                    End Sub
            place(CType(_document.DomDocument, DomDocument), 4)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each line As KeyValuePair(Of Rectangle, DomElement) In _lines
                TextRenderer.DrawText(e.Graphics, line.Value.OwnText, Font, line.Key, ForeColor, TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
            Next
        End Sub

        Friend Function ElementAt(ByVal point As Point) As DomElement
            Return _lines.Where(Function(l) l.Key.Contains(point)).Select(Function(l) l.Value).FirstOrDefault
        End Function
    End Class

    Public Class HtmlDocument
        Private ReadOnly _browser As WebBrowser

        Public ReadOnly Property DomDocument As Object

        Friend Sub New(ByVal document As DomDocument, ByVal browser As WebBrowser)
            DomDocument = document
            _browser = browser
        End Sub

        ''' <summary>The element drawn at a point of the browser, or Nothing.</summary>
        Public Function GetElementFromPoint(ByVal point As Point) As HtmlElement
            Dim element As DomElement = _browser.ElementAt(point)
            Return If(element Is Nothing, Nothing, New HtmlElement(element))
        End Function
    End Class

    Public Class HtmlElement
        Public ReadOnly Property DomElement As Object

        Friend Sub New(ByVal element As DomElement)
            DomElement = element
        End Sub
    End Class

    ''' <summary>A list of DOM objects with the script-style length.</summary>
    Public Class DomCollection
        Inherits List(Of Object)

        Public ReadOnly Property length As Integer
            Get
                Return Count
            End Get
        End Property
    End Class

    Public Class DomDocument
        Private ReadOnly _elements As New Dictionary(Of HtmlNode, DomElement)
        Friend ReadOnly Url As Uri

        Friend Sub New(ByVal html As String, ByVal url As Uri)
            Dim doc As New HtmlAgilityPack.HtmlDocument
            doc.LoadHtml(html)
            Root = doc.DocumentNode
            Me.Url = url
        End Sub

        Friend ReadOnly Property Root As HtmlNode

        ''' <summary>The one DOM object of a parsed node, so that the same element is the same object.</summary>
        Friend Function Wrap(ByVal node As HtmlNode) As DomElement
            If Not _elements.ContainsKey(node) Then _elements(node) = New DomElement(node, Me)
            Return _elements(node)
        End Function

        ''' <summary>Every element in document order.</summary>
        Public ReadOnly Property all As DomCollection
            Get
                Dim list As New DomCollection
                list.AddRange(Root.Descendants.Where(Function(n) n.NodeType = HtmlNodeType.Element).Select(AddressOf Wrap))
                Return list
            End Get
        End Property
    End Class

    Public Class DomWindow
        Public ReadOnly Property document As DomDocument

        Friend Sub New(ByVal document As DomDocument)
            Me.document = document
        End Sub
    End Class

    Public Class DomElement
        Private ReadOnly _node As HtmlNode
        Private ReadOnly _owner As DomDocument
        Private _frame As DomDocument = Nothing

        Friend Sub New(ByVal node As HtmlNode, ByVal owner As DomDocument)
            _node = node
            _owner = owner
        End Sub

        Public ReadOnly Property tagName As String
            Get
                Return _node.Name.ToUpperInvariant
            End Get
        End Property

        Public ReadOnly Property outerHTML As String
            Get
                Return _node.OuterHtml
            End Get
        End Property

        Public Property innerHTML As String
            Get
                Return _node.InnerHtml
            End Get
            Set(ByVal value As String)
                _node.InnerHtml = value
            End Set
        End Property

        ''' <summary>The text within, or Nothing where there is none.</summary>
        Public Property innerText As String
            Get
                Dim text As String = HtmlEntity.DeEntitize(_node.InnerText)
                Return If(text = "", Nothing, text)
            End Get
            Set(ByVal value As String)
                _node.RemoveAllChildren()
                _node.AppendChild(_node.OwnerDocument.CreateTextNode(HtmlEntity.Entitize(value)))
            End Set
        End Property

        ''' <summary>The text of the element's own text nodes, as drawn.</summary>
        Friend ReadOnly Property OwnText As String
            Get
                If tagName = "SCRIPT" OrElse tagName = "STYLE" Then Return ""
                Return String.Join(" ", _node.ChildNodes.Where(Function(n) n.NodeType = HtmlNodeType.Text).Select(Function(n) HtmlEntity.DeEntitize(n.InnerText).Trim).Where(Function(t) t <> ""))
            End Get
        End Property

        Public ReadOnly Property children As DomCollection
            Get
                Dim list As New DomCollection
                list.AddRange(_node.ChildNodes.Where(Function(n) n.NodeType = HtmlNodeType.Element).Select(AddressOf _owner.Wrap))
                Return list
            End Get
        End Property

        ''' <summary>The parent element, or the document above the top element.</summary>
        Public ReadOnly Property parentNode As Object
            Get
                If _node.ParentNode Is Nothing OrElse _node.ParentNode.NodeType <> HtmlNodeType.Element Then Return _owner
                Return _owner.Wrap(_node.ParentNode)
            End Get
        End Property

        Public ReadOnly Property attributes As DomAttributes
            Get
                Return New DomAttributes(_node)
            End Get
        End Property

        Public ReadOnly Property style As Object
            Get
                Return New DomStyle(_node)
            End Get
        End Property

        ''' <summary>For a FRAME or IFRAME, the document of its src, read once.</summary>
        Friend ReadOnly Property Frame As DomDocument
            Get
                If _frame Is Nothing AndAlso (tagName = "FRAME" OrElse tagName = "IFRAME") Then
                    Dim src As New Uri(_owner.Url, _node.GetAttributeValue("src", "about:blank"))
                    _frame = New DomDocument(If(src.Scheme = "about", "", WebBrowser._read(src)), src)
                End If
                Return _frame
            End Get
        End Property

        Public ReadOnly Property contentWindow As DomWindow
            Get
                Return If(Frame Is Nothing, Nothing, New DomWindow(Frame))
            End Get
        End Property
    End Class

    Public Class DomAttribute
        Private ReadOnly _node As HtmlNode

        Public ReadOnly Property Name As String

        Friend Sub New(ByVal node As HtmlNode, ByVal name As String)
            _node = node
            Me.Name = name
        End Sub

        Public Property Value As String
            Get
                Return HtmlEntity.DeEntitize(_node.GetAttributeValue(Name, ""))
            End Get
            Set(ByVal text As String)
                _node.SetAttributeValue(Name, text)
            End Set
        End Property
    End Class

    Public Class DomAttributes
        Implements IEnumerable

        Private ReadOnly _node As HtmlNode

        Friend Sub New(ByVal node As HtmlNode)
            _node = node
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As DomAttribute
            Get
                Return New DomAttribute(_node, name)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _node.Attributes.Select(Function(a) New DomAttribute(_node, a.Name)).ToList.GetEnumerator
        End Function
    End Class

    ''' <summary>
    ''' An element's inline style: any style name (backgroundColor for background-color, styleFloat
    ''' for float) reads from and writes to its style attribute; an unset one reads "".
    ''' </summary>
    Public Class DomStyle
        Inherits DynamicObject

        Private ReadOnly _node As HtmlNode

        Friend Sub New(ByVal node As HtmlNode)
            _node = node
        End Sub

        Private Shared Function CssName(ByVal name As String) As String
            If name = "styleFloat" Then Return "float"
            Return Text.RegularExpressions.Regex.Replace(name, "[A-Z]", Function(m) "-" & m.Value.ToLowerInvariant)
        End Function

        Private Function Declarations() As List(Of KeyValuePair(Of String, String))
            Return _node.GetAttributeValue("style", "").Split(";"c).Where(Function(d) d.Contains(":")) _
                .Select(Function(d) New KeyValuePair(Of String, String)(d.Split(":"c)(0).Trim.ToLowerInvariant, d.Substring(d.IndexOf(":"c) + 1).Trim)).ToList
        End Function

        Public Overrides Function TryGetMember(ByVal binder As GetMemberBinder, ByRef result As Object) As Boolean
            Dim css As String = CssName(binder.Name)
            result = Declarations().Where(Function(d) d.Key = css).Select(Function(d) d.Value).LastOrDefault
            If result Is Nothing Then result = ""
            Return True
        End Function

        Public Overrides Function TrySetMember(ByVal binder As SetMemberBinder, ByVal value As Object) As Boolean
            Dim css As String = CssName(binder.Name)
            Dim kept As List(Of KeyValuePair(Of String, String)) = Declarations().Where(Function(d) d.Key <> css).ToList
            If CStr(value) <> "" Then kept.Add(New KeyValuePair(Of String, String)(css, CStr(value)))
            _node.SetAttributeValue("style", String.Join("; ", kept.Select(Function(d) d.Key & ": " & d.Value)))
            Return True
        End Function
    End Class
End Namespace
