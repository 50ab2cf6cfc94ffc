''' <summary>
''' One window's handle, text, class, parent, rectangle and state, with its process and thread
''' ids as links to their properties.
''' </summary>
Public Class frmWindowProps

    ''' <summary>
    ''' The handle wrapper that every field and both links read from; the properties are queried
    ''' live on Load, not snapshotted earlier.
    ''' </summary>
    Private ReadOnly _thisWindow As clsWindowObject

    Public Sub New(ByVal objWindow As clsWindowObject)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _thisWindow = objWindow
    End Sub

    Private Sub frmWindowProps_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Appends to the designer's caption, so the caption text set in the designer is kept as a
        ' prefix.
        Me.Text &= FormatHandle(_thisWindow.hWnd)
        ' Read once so that all six numbers on the Rectangle row come from the same GetWindowRect
        ' call.
        Dim rect As Rectangle = _thisWindow.Rectangle
        With lvProps.Items
            .Add(New ListViewItem(New String() {"Handle", FormatHandle(_thisWindow.hWnd)}))
            .Add(New ListViewItem(New String() {"Text", _thisWindow.Text}))
            .Add(New ListViewItem(New String() {"Class", _thisWindow.ClassName}))
            ' Shows the formatted zero handle when GetParent finds no parent.
            .Add(New ListViewItem(New String() {"Parent", FormatHandle(_thisWindow.hWndParent)}))
            .Add(New ListViewItem(New String() {"Rectangle", String.Format("({0}, {1}) - ({2}, {3}), {4} x {5}", rect.Left, rect.Top, rect.Right, rect.Bottom, rect.Width, rect.Height)}))
            .Add(New ListViewItem(New String() {"Visible", _thisWindow.Visible.ToString}))
            .Add(New ListViewItem(New String() {"Enabled", _thisWindow.Enabled.ToString}))
        End With
        ' The process and thread ids go through the same formatter as handles.
        linkProcessId.Text = FormatHandle(_thisWindow.ProcessId)
        linkThreadId.Text = FormatHandle(_thisWindow.ThreadId)
    End Sub

    Private Sub linkProcessId_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkProcessId.LinkClicked
        ' Passes the window object rather than the id, so the properties form reads the process id
        ' itself.
        Dim frmProps As New frmProcessProps(_thisWindow)
        frmProps.Show(Me)
    End Sub

    Private Sub linkThreadId_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkThreadId.LinkClicked
        Dim frmProps As New frmThreadProps(_thisWindow)
        frmProps.Show(Me)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
