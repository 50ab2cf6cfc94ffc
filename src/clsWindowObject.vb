Imports System.Text

''' <summary>
''' One Win32 window, by its handle, read and driven through user32 (see modWinAPI). A handle
''' that names no window gives an object whose IsWindow is False.
''' </summary>
Public Class clsWindowObject

    ''' <summary>Called once per enumerated window; return 1 to go on, 0 to stop.</summary>
    Public Delegate Function EnumCallbackProc(ByVal thisWindow As clsWindowObject) As Integer

    ''' <summary>
    ''' The members' values index clickMessages, so reordering or inserting members changes the
    ''' message each one sends; BTN_RBTN_DOWN (5), for example, picks the sixth entry.
    ''' </summary>
    Public Enum ClickButtonMethods
        BTN_DEFAULT
        BTN_LBTN_UP
        BTN_LBTN_DOWN
        BTN_LBTN_DBLCLICK
        BTN_RBTN_UP
        BTN_RBTN_DOWN
        BTN_RBTN_DBLCLICK
    End Enum

    ''' <summary>The ShowWindow commands.</summary>
    Public Enum WindowStates
        ''' <summary>
        ''' WindowState passes these straight to ShowWindow as its command, so each value must stay
        ''' the numeric ShowWindow code.
        ''' </summary>
        SW_HIDE = 0
        SW_NORMAL = 1
        SW_MAXIMIZE = 3
        SW_SHOW = 5
        SW_MINIMIZE = 6
        SW_RESTORE = 9
    End Enum

    Private Const WM_CLOSE As Integer = &H10
    Private Const BM_CLICK As Integer = &HF5
    ''' <summary>
    ''' Used by GetNextSibling to step to the next window below this one in z-order.
    ''' </summary>
    Private Const GW_HWNDNEXT As Integer = 2
    ''' <summary>
    ''' Used by GetFirstChild; GetWindow returns zero when there is no child.
    ''' </summary>
    Private Const GW_CHILD As Integer = 5
    ''' <summary>
    ''' Makes GetMenuString treat its second argument as a zero-based position rather than a command
    ''' id.
    ''' </summary>
    Private Const MF_BYPOSITION As Integer = &H400
    ''' <summary>
    ''' AlwaysOnTop combines this flag with SWP_NOMOVE, so SetWindowPos ignores the zero position
    ''' and size it is given and changes only the z-order.
    ''' </summary>
    Private Const SWP_NOSIZE As Integer = &H1
    Private Const SWP_NOMOVE As Integer = &H2
    ''' <summary>
    ''' Passed as the insert-after handle to SetWindowPos to move the window into or out of the
    ''' topmost band.
    ''' </summary>
    Private ReadOnly HWND_TOPMOST As New IntPtr(-1), HWND_NOTOPMOST As New IntPtr(-2)

    ''' <summary>The message each click method sends, in ClickButtonMethods order.</summary>
    Private Shared ReadOnly clickMessages As Integer() = {BM_CLICK, &H202, &H201, &H203, &H205, &H204, &H206}

    ''' <summary>
    ''' Fixed at construction, and every property queries the window again on each read, so nothing
    ''' is cached. After the window is destroyed, the calls just fail or return zeros.
    ''' </summary>
    Private ReadOnly _hWnd As IntPtr

    Public Sub New(ByVal hWnd As IntPtr)
        _hWnd = hWnd
    End Sub

    Public Sub New(ByVal hWnd As Integer)
        Me.New(New IntPtr(hWnd))
    End Sub

#Region "Enumeration"
    ''' <summary>
    ''' The lambda wraps each handle in a new object and turns the callback's Integer into the
    ''' Boolean user32 expects, so the first 0 stops the enumeration. The call is synchronous and
    ''' returns after the last window or the stop.
    ''' </summary>
    Public Shared Sub BeginWindowEnum(ByVal callback As EnumCallbackProc)
        EnumWindows(Function(hWnd, lParam) callback(New clsWindowObject(hWnd)) <> 0, IntPtr.Zero)
    End Sub

    ''' <summary>
    ''' EnumChildWindows also visits grandchildren and deeper descendants, not only direct children.
    ''' </summary>
    Public Shared Sub BeginChildWindowEnum(ByVal hWnd As Integer, ByVal callback As EnumCallbackProc)
        EnumChildWindows(New IntPtr(hWnd), Function(child, lParam) callback(New clsWindowObject(child)) <> 0, IntPtr.Zero)
    End Sub

    Public Function GetFirstChild() As clsWindowObject
        Return New clsWindowObject(GetWindow(_hWnd, GW_CHILD))
    End Function

    ''' <summary>
    ''' With GetFirstChild, this walks a child list: start at the first child and step until the
    ''' returned object's IsWindow is False, which happens at the zero handle after the last
    ''' sibling.
    ''' </summary>
    Public Function GetNextSibling() As clsWindowObject
        Return New clsWindowObject(GetWindow(_hWnd, GW_HWNDNEXT))
    End Function
#End Region

#Region "Properties"
    ''' <summary>
    ''' IntPtr.ToInt32 throws OverflowException if the handle value does not fit in 32 bits.
    ''' </summary>
    Public ReadOnly Property hWnd As Integer
        Get
            Return _hWnd.ToInt32
        End Get
    End Property

    Public ReadOnly Property hWndParent As Integer
        Get
            Return GetParent(_hWnd).ToInt32
        End Get
    End Property

    ''' <summary>
    ''' The getter builds a fresh object on each read. The setter goes through the Integer hWnd
    ''' property and throws if value is Nothing.
    ''' </summary>
    Public Property Parent As clsWindowObject
        Get
            Return New clsWindowObject(GetParent(_hWnd))
        End Get
        Set(ByVal value As clsWindowObject)
            SetParent(_hWnd, New IntPtr(value.hWnd))
        End Set
    End Property

    Public ReadOnly Property Text As String
        Get
            ' One extra slot is added because GetWindowText counts the terminating null in
            ' nMaxCount: a seven-character title gets capacity 8. Text that grows between the two
            ' calls comes back truncated.
            Dim buffer As New StringBuilder(GetWindowTextLength(_hWnd) + 1)
            GetWindowText(_hWnd, buffer, buffer.Capacity)
            Return buffer.ToString
        End Get
    End Property

    Public ReadOnly Property ClassName As String
        Get
            ' Class names longer than 255 characters are cut to fit the buffer.
            Dim buffer As New StringBuilder(256)
            GetClassName(_hWnd, buffer, buffer.Capacity)
            Return buffer.ToString
        End Get
    End Property

    Public ReadOnly Property IsWindow As Boolean
        Get
            ' Qualified with the module name because this property's own name hides the Declare
            ' inside the class.
            Return modWinAPI.IsWindow(_hWnd)
        End Get
    End Property

    Public ReadOnly Property Visible As Boolean
        Get
            Return IsWindowVisible(_hWnd)
        End Get
    End Property

    Public Property Enabled As Boolean
        Get
            Return IsWindowEnabled(_hWnd)
        End Get
        Set(ByVal value As Boolean)
            EnableWindow(_hWnd, value)
        End Set
    End Property

    Public ReadOnly Property HasChildren As Boolean
        Get
            Return GetFirstChild().IsWindow
        End Get
    End Property

    Public ReadOnly Property ProcessId As Integer
        Get
            Dim pid As Integer
            ' The ByRef argument receives the process id, and the returned thread id is discarded
            ' here.
            GetWindowThreadProcessId(_hWnd, pid)
            Return pid
        End Get
    End Property

    Public ReadOnly Property ThreadId As Integer
        Get
            ' The literal 0 goes to a ByRef parameter, so VB passes a temporary that absorbs the
            ' process id.
            Return GetWindowThreadProcessId(_hWnd, 0)
        End Get
    End Property

    Public ReadOnly Property Rectangle As Rectangle
        Get
            Dim r As RECT
            GetWindowRect(_hWnd, r)
            ' GetWindowRect gives screen coordinates as edges, and FromLTRB turns them into a
            ' size: left 10 and right 110 give width 100. A failed call leaves r all zeros.
            Return Drawing.Rectangle.FromLTRB(r.Left, r.Top, r.Right, r.Bottom)
        End Get
    End Property

    ''' <summary>
    ''' Write-only, because no API call here reads the current show state back.
    ''' </summary>
    Public WriteOnly Property WindowState As WindowStates
        Set(ByVal value As WindowStates)
            ShowWindow(_hWnd, value)
        End Set
    End Property

    Public WriteOnly Property AlwaysOnTop As Boolean
        Set(ByVal value As Boolean)
            ' Write-only for the same reason: the topmost state is set but never read.
            SetWindowPos(_hWnd, If(value, HWND_TOPMOST, HWND_NOTOPMOST), 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)
        End Set
    End Property
#End Region

#Region "Menu"
    ''' <summary>The window's menu handle, or zero when it has none.</summary>
    Public ReadOnly Property Menu As IntPtr
        Get
            Return GetMenu(_hWnd)
        End Get
    End Property

    Public Function HasMenu() As Boolean
        Return Menu <> IntPtr.Zero
    End Function

    Public Shared Function MenuItemCount(ByVal hMenu As IntPtr) As Integer
        Return GetMenuItemCount(hMenu)
    End Function

    Public Shared Function MenuItemText(ByVal hMenu As IntPtr, ByVal position As Integer) As String
        Dim buffer As New StringBuilder(256)
        GetMenuString(hMenu, position, buffer, buffer.Capacity, MF_BYPOSITION)
        Return buffer.ToString
    End Function

    ''' <summary>The item's command id; -1 for an item that opens a submenu.</summary>
    Public Shared Function MenuItemId(ByVal hMenu As IntPtr, ByVal position As Integer) As Integer
        ' Position is zero-based, as in MenuItemText and SubMenu.
        Return GetMenuItemID(hMenu, position)
    End Function

    ''' <summary>The submenu an item opens, or zero.</summary>
    Public Shared Function SubMenu(ByVal hMenu As IntPtr, ByVal position As Integer) As IntPtr
        Return GetSubMenu(hMenu, position)
    End Function
#End Region

#Region "Actions"
    ''' <summary>
    ''' Posting queues the message and returns 1 or 0 for success without waiting. Sending blocks
    ''' until the target's window procedure returns, and its result is cut to Int32. wParam and
    ''' lParam can only carry 32-bit values.
    ''' </summary>
    Public Function SendMsg(ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer, ByVal post As Boolean) As Integer
        If post Then
            Return If(PostMessage(_hWnd, msg, New IntPtr(wParam), New IntPtr(lParam)), 1, 0)
        End If
        Return SendMessage(_hWnd, msg, New IntPtr(wParam), New IntPtr(lParam)).ToInt32
    End Function

    Public Sub Close()
        ' Sent, not posted, so this returns only after the target has handled WM_CLOSE. The target
        ' may still keep the window open.
        SendMsg(WM_CLOSE, 0, 0, False)
    End Sub

    Public Sub ClickButton(ByVal method As ClickButtonMethods)
        ' An enum value outside 0 to 6 throws IndexOutOfRangeException. Both parameters are zero,
        ' so the mouse messages carry position (0,0) and no key flags.
        SendMsg(clickMessages(method), 0, 0, False)
    End Sub
#End Region

End Class
