' Keeps the text, read-only flag and abort state as public fields, and shows frmEditDialog modally
' with the host as owner, passing this object and an optional caption.
Imports Microsoft.VisualBasic
Imports System

Public Class clsEditDialog
    Public thisHost As Object = Nothing
    Public InputText As String = ""
    Public OutputText As String = ""
    Public [ReadOnly] As Boolean = False
    Public Aborted As Boolean = False

    Public Sub New(ByVal thisHost As Object)
        ' Set host object reference
        Me.thisHost = thisHost
    End Sub
    Public Sub Show(Optional ByVal caption As String = Nothing)
        Dim EditDialog As New frmEditDialog(Me, caption)
        EditDialog.ShowDialog(thisHost)
        ' ShowDialog blocks until the form closes, so the form is disposed only after the user
        ' finishes.
        EditDialog.Dispose()
        EditDialog = Nothing
    End Sub
End Class
