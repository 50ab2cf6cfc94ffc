' Invokes a named method on a WMI management object, passing the collected Args as positional
' parameters, or no arguments when the list is empty.
Imports System.Management

Public Class clsWMIMethodInvoke
    Private _objMgmt As ManagementObject = Nothing
    Private _methodName As String = Nothing
    Public Args As New ArrayList()

    Public Sub New(objMgmt As ManagementObject, methodName As String)
        _objMgmt = objMgmt
        _methodName = methodName
    End Sub

    Public Sub Execute()
        If Args.Count = 0 Then
            _objMgmt.InvokeMethod(_methodName, Nothing)
        Else
            _objMgmt.InvokeMethod(_methodName, Args.ToArray)
        End If

    End Sub

End Class
