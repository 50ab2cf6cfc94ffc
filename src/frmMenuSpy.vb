''' <summary>
''' The menu of one window as a tree: each item with its id, the items of a submenu beneath it.
''' </summary>
Public Class frmMenuSpy

    Private ReadOnly _thisWindow As clsWindowObject

    Public Sub New(ByVal objWindow As clsWindowObject)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _thisWindow = objWindow
    End Sub

    Private Sub _addMenu(ByVal hMenu As IntPtr, ByVal nodes As TreeNodeCollection)
        For i As Integer = 0 To clsWindowObject.MenuItemCount(hMenu) - 1
            ' An item that opens a submenu has no id of its own (-1).
            Dim id As Integer = clsWindowObject.MenuItemId(hMenu, i)
            Dim node As TreeNode = nodes.Add(clsWindowObject.MenuItemText(hMenu, i) & If(id = -1, "", " (" & id & ")"))
            Dim subMenu As IntPtr = clsWindowObject.SubMenu(hMenu, i)
            If subMenu <> IntPtr.Zero Then _addMenu(subMenu, node.Nodes)
        Next
    End Sub

    Private Sub frmMenuSpy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text &= FormatHandle(_thisWindow.hWnd)
        _addMenu(_thisWindow.Menu, tvMenu.Nodes)
        tvMenu.ExpandAll()
    End Sub
End Class
