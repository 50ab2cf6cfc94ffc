' Reads and writes an HTML element's inline style properties by name through a VBScript
' ScriptControl. The constructor registers the element under the script name elementObj. Reading
' evaluates elementObj.style followed by the name. Writing adds a one-off setStyle function,
' evaluates it, then resets the control and registers the element again.
Imports Microsoft.VisualBasic
Imports System

Public Class clsHTMLStyles
    Private _scriptingObj As Object = Nothing
    Private _htmlElement As Object = Nothing
    ''' <summary>
    ''' Style never checks names against this list, so any name is placed straight into the script
    ''' text.
    ''' </summary>
    Private _styleNames() As String = {"background", "backgroundAttachment", "backgroundColor", _
        "backgroundImage", "backgroundPosition", "backgroundPositionX", "backgroundPositionY", _
        "backgroundRepeat", "border", "borderBottom", "borderBottomColor", "borderBottomStyle", _
        "borderBottomWidth", "borderColor", "borderLeft", "borderLeftColor", "borderLeftStyle", _
        "borderLeftWidth", "borderRight", "borderRightColor", "borderRightStyle", _
        "borderRightWidth", "borderStyle", "borderTop", "borderTopColor", "borderTopStyle", _
        "borderTopWidth", "borderWidth", "clear", "clip", "color", "cursor", "display", "filter", _
        "font", "fontFamily", "fontSize", "fontStyle", "fontVariant", "fontWeight", "height", _
        "left", "letterSpacing", "lineHeight", "listStyle", "listStyleImage", "listStylePosition", _
        "listStyleType", "margin", "marginBottom", "marginLeft", "marginRight", "marginTop", _
        "overflow", "padding", "paddingBottom", "paddingLeft", "paddingRight", "paddingTop", _
        "pageBreakAfter", "pageBreakBefore", "pixelHeight", "pixelLeft", "pixelTop", "pixelWidth", _
        "position", "posHeight", "posLeft", "posTop", "posWidth", "styleFloat", "textAlign", _
        "textDecoration", "textDecorationBlink", "textDecorationLineThrough", _
        "textDecorationNone", "textDecorationOverline", "textDecorationUnderline", _
        "textIndent", "textTransform", "top", "verticalAlign", "visibility", "width", _
        "wordSpacing", "zIndex"}

    Public Sub New(ByVal htmlElement As Object)
        ' Set scripting object to use for evaluations
        _scriptingObj = CreateObject("MSScriptControl.ScriptControl")
        _htmlElement = htmlElement
        With _scriptingObj
            .Language = "VBScript"
            ' With AllowUI off, the script cannot open dialogs such as message boxes.
            .AllowUI = False

            ' Add HTML Element to evaluate style against
            .AddObject("elementObj", _htmlElement, True)
        End With
    End Sub
    Public ReadOnly Property HtmlElement() As Object
        Get
            Return _htmlElement
        End Get
    End Property
    Public ReadOnly Property Styles() As ArrayList
        Get
            ' The ArrayList is filled with a copy of the names, so callers cannot change the
            ' stored array.
            Return New ArrayList(_styleNames)
        End Get
    End Property
    Default Public Property Style(ByVal styleName As String) As String
        Set(ByVal value As String)
            ' Quotes in the value are doubled to keep the VBScript literal intact; for styleName
            ' color and value a"b the code is elementObj.style.color = "a""b".
            _scriptingObj.AddCode("function setStyle() elementObj.style." & styleName & " = """ & Replace(value, """", """""") & """ end function")
            _scriptingObj.Eval("setStyle()")
            ' Reset drops the added code and objects, so the element is added again for the next call.
            _scriptingObj.Reset()
            _scriptingObj.AddObject("elementObj", _htmlElement, True)
        End Set
        Get
            ' A Nothing result converts to an empty string.
            Return CStr(_scriptingObj.Eval("elementObj.style." & styleName))
        End Get
    End Property
End Class
