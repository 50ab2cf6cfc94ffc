' Stand-in for the COM script control (ProgId MSScriptControl.ScriptControl), which is not on
' this machine; CreateObject finds this class by its ProgId. It evaluates what clsHTMLStyles
' sends: a member path read on an added object ("elementObj.style.color"), and one-statement
' functions added with AddCode ("function f() a.b.c = "text" end function") run by Eval("f()").
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

<ProgId("MSScriptControl.ScriptControl")>
Public Class ScriptControl

    Private ReadOnly _objects As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _functions As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly functionCode As New Regex("^\s*function\s+(\w+)\s*\(\s*\)\s+(.+?)\s+end\s+function\s*$", RegexOptions.IgnoreCase)
    Private Shared ReadOnly assignment As New Regex("^([\w.]+)\s*=\s*""((?:[^""]|"""")*)""$")

    Public Property Language As String
    Public Property AllowUI As Boolean

    Public Sub AddObject(ByVal name As String, ByVal target As Object, Optional ByVal addMembers As Boolean = False)
        _objects(name) = target
    End Sub

    Public Sub AddCode(ByVal code As String)
        Dim match As Match = functionCode.Match(code)
        If Not match.Success Then Throw New COMException("Syntax error")
        _functions(match.Groups(1).Value) = match.Groups(2).Value
    End Sub

    ''' <summary>Calls an added function ("name()") or reads a member path.</summary>
    Public Function Eval(ByVal expression As String) As Object
        Dim invocation As Match = Regex.Match(expression.Trim, "^(\w+)\(\)$")
        If invocation.Success AndAlso _functions.ContainsKey(invocation.Groups(1).Value) Then
            Dim statement As Match = assignment.Match(_functions(invocation.Groups(1).Value))
            If Not statement.Success Then Throw New COMException("Syntax error")
            Dim path As String = statement.Groups(1).Value
            Dim target As Object = _read(path.Substring(0, path.LastIndexOf("."c)))
            CallByName(target, path.Substring(path.LastIndexOf("."c) + 1), CallType.Let, statement.Groups(2).Value.Replace("""""", """"))
            Return Nothing
        End If
        Return _read(expression.Trim)
    End Function

    Private Function _read(ByVal path As String) As Object
        Dim names As String() = path.Split("."c)
        If Not _objects.ContainsKey(names(0)) Then Throw New COMException("Object required: '" & names(0) & "'")
        Dim value As Object = _objects(names(0))
        For Each name As String In names.Skip(1)
            value = CallByName(value, name, CallType.Get)
        Next
        Return value
    End Function

    ''' <summary>Back to the state after creation: no code and no objects.</summary>
    Public Sub Reset()
        _functions.Clear()
        _objects.Clear()
    End Sub
End Class
