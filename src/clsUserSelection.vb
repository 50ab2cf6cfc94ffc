' Holds the columns and rows of a list the user picks from and lets a worker thread wait for the
' choice. Show passes the instance to a caller-supplied delegate, Wait blocks until Resume is
' called, and retIndex carries the result, -1 until set.
Option Strict On

Imports System.Threading

Public Class clsUserSelection
    Public Delegate Sub RequestUserSelectionFunc(ByVal objUserSelection As clsUserSelection, caption As String)      '"sub" that takes an instance of ourself as argument, returns void

    Public AllowCancel As Boolean = False
    Public retIndex As Integer = -1

    Private _columns As New Collection
    Private _rows As New Collection
    ''' <summary>
    ''' Starts unsignalled; once Resume sets it, it stays set, so every later Wait returns at once.
    ''' </summary>
    Private _waitObj As New Threading.ManualResetEvent(False)

    Public Sub AddColumn(ByVal colText As String)
        _columns.Add(colText)
    End Sub

    Public Sub AddRow(ByVal ParamArray cellText As String())
        _rows.Add(cellText)
    End Sub

    Public Function GetColumn(ByVal index As Integer) As String
        ' Indexes are 1-based, as Collection uses; anything out of range gives an empty string.
        If (index > 0 And index <= _columns.Count) Then
            Return CType(_columns(index), String)
        Else : Return ""
        End If
    End Function

    Public Function GetColumnCount() As Integer
        Return _columns.Count
    End Function

    Public Function GetRow(ByVal index As Integer) As String()
        If (index > 0 And index <= _rows.Count) Then
            Return CType(_rows(index), String())
        Else : Return CType(Array.CreateInstance(GetType(String), 0), String())
        End If
    End Function

    Public Function GetRowCount() As Integer
        Return _rows.Count
    End Function

    Public Sub Wait()
        _waitObj.WaitOne()
    End Sub

    Public Sub [Resume]()
        _waitObj.Set()
    End Sub

    Public Sub Show(ByVal showFunc As RequestUserSelectionFunc)
        ' This overload passes Nothing as the caption.
        showFunc.Invoke(Me, Nothing)
    End Sub

    Public Sub Show(ByVal showFunc As RequestUserSelectionFunc, ByVal caption As String)
        showFunc.Invoke(Me, caption)
    End Sub

End Class
