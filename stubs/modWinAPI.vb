' Stand-in for the Windows API that the program declares in src/modWinAPI.vb, compiled where
' Windows is absent. IP Helper: the same MIB row tables and counter structures, filled from
' System.Net.NetworkInformation.IPGlobalProperties (IPv4 only). user32: answered over this
' program's own windows, the open forms and their controls; a window's process is this process
' and its thread the UI thread, by its system thread id.
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports javaSpy.frmNetStats

Friend Module modWinAPI

    Private Const ERROR_INSUFFICIENT_BUFFER As Integer = 122

#Region "IP Helper"
    ''' <summary>A counter as the API's DWORD, read as a signed Integer.</summary>
    Private Function Dword(ByVal value As Long) As Integer
        Return BitConverter.ToInt32(BitConverter.GetBytes(value), 0)
    End Function

    ''' <summary>An address as it lies in a MIB row: its bytes in network order.</summary>
    Private Function RowAddress(ByVal address As IPAddress) As Byte()
        Return address.GetAddressBytes
    End Function

    ''' <summary>A port as it lies in a MIB row: network order in the low 16 bits.</summary>
    Private Function RowPort(ByVal port As Integer) As Byte()
        Return {CByte(port >> 8), CByte(port And 255), 0, 0}
    End Function

    ''' <summary>
    ''' Writes a row count and the rows into the table as the API does, or, when the table is
    ''' missing or too small, only the size it needs.
    ''' </summary>
    Private Function FillTable(ByVal table() As Byte, ByRef size As Integer, ByVal rows As List(Of Byte())) As Integer
        Dim needed As Integer = 4 + rows.Sum(Function(r) r.Length)
        If table Is Nothing OrElse size < needed OrElse table.Length < needed Then
            size = needed
            Return ERROR_INSUFFICIENT_BUFFER
        End If
        BitConverter.GetBytes(rows.Count).CopyTo(table, 0)
        Dim offset As Integer = 4
        For Each row As Byte() In rows
            row.CopyTo(table, offset)
            offset += row.Length
        Next
        Return 0
    End Function

    ''' <summary>IPv4 endpoints, sorted by address and port when asked, as the API sorts them.</summary>
    Private Function Ordered(Of T)(ByVal items As IEnumerable(Of T), ByVal endpoint As Func(Of T, IPEndPoint), ByVal sort As Boolean) As IEnumerable(Of T)
        items = items.Where(Function(i) endpoint(i).AddressFamily = AddressFamily.InterNetwork)
        If sort Then items = items.OrderBy(Function(i) BitConverter.ToUInt32(endpoint(i).Address.GetAddressBytes.Reverse.ToArray, 0)).ThenBy(Function(i) endpoint(i).Port)
        Return items.ToList
    End Function

    Friend Function GetTcpTable(ByVal pTcpTable() As Byte, ByRef pdwSize As Integer, ByVal bOrder As Integer) As Integer
        Dim rows As New List(Of Byte())
        ' TcpState numbers are the MIB_TCP_STATE values, CLOSED being 1.
        For Each conn As TcpConnectionInformation In Ordered(IPGlobalProperties.GetIPGlobalProperties.GetActiveTcpConnections, Function(c) c.LocalEndPoint, bOrder <> 0)
            rows.Add(BitConverter.GetBytes(CInt(conn.State)).Concat(RowAddress(conn.LocalEndPoint.Address)).Concat(RowPort(conn.LocalEndPoint.Port)) _
                     .Concat(RowAddress(conn.RemoteEndPoint.Address)).Concat(RowPort(conn.RemoteEndPoint.Port)).ToArray)
        Next
        Return FillTable(pTcpTable, pdwSize, rows)
    End Function

    Friend Function GetUdpTable(ByVal pUdpTable() As Byte, ByRef pdwSize As Integer, ByVal bOrder As Integer) As Integer
        Dim rows As New List(Of Byte())
        For Each listener As IPEndPoint In Ordered(IPGlobalProperties.GetIPGlobalProperties.GetActiveUdpListeners, Function(l) l, bOrder <> 0)
            rows.Add(RowAddress(listener.Address).Concat(RowPort(listener.Port)).ToArray)
        Next
        Return FillTable(pUdpTable, pdwSize, rows)
    End Function

    Friend Function GetIpStatistics(ByRef pStats As MIB_IPSTATS) As Integer
        Dim ip As IPGlobalStatistics = IPGlobalProperties.GetIPGlobalProperties.GetIPv4GlobalStatistics
        With pStats
            ' MIB_IP_FORWARDING is 1, MIB_IP_NOT_FORWARDING 2.
            .dwForwarding = If(ip.ForwardingEnabled, 1, 2)
            .dwDefaultTTL = ip.DefaultTtl
            .dwInReceives = Dword(ip.ReceivedPackets)
            .dwInHdrErrors = Dword(ip.ReceivedPacketsWithHeadersErrors)
            .dwInAddrErrors = Dword(ip.ReceivedPacketsWithAddressErrors)
            .dwForwDatagrams = Dword(ip.ReceivedPacketsForwarded)
            .dwInUnknownProtos = Dword(ip.ReceivedPacketsWithUnknownProtocol)
            .dwInDiscards = Dword(ip.ReceivedPacketsDiscarded)
            .dwInDelivers = Dword(ip.ReceivedPacketsDelivered)
            .dwOutRequests = Dword(ip.OutputPacketRequests)
            .dwRoutingDiscards = Dword(ip.OutputPacketRoutingDiscards)
            .dwOutDiscards = Dword(ip.OutputPacketsDiscarded)
            .dwOutNoRoutes = Dword(ip.OutputPacketsWithNoRoute)
            .dwReasmTimeout = Dword(ip.PacketReassemblyTimeout)
            .dwReasmReqds = Dword(ip.PacketReassembliesRequired)
            .dwReasmOks = Dword(ip.PacketsReassembled)
            .dwReasmFails = Dword(ip.PacketReassemblyFailures)
            .dwFragOks = Dword(ip.PacketsFragmented)
            .dwFragFails = Dword(ip.PacketFragmentFailures)
            .dwNumIf = ip.NumberOfInterfaces
            .dwNumAddr = ip.NumberOfIPAddresses
            .dwNumRoutes = ip.NumberOfRoutes
        End With
        Return 0
    End Function

    Friend Function GetTcpStatistics(ByRef pStats As MIB_TCPSTATS) As Integer
        Dim tcp As TcpStatistics = IPGlobalProperties.GetIPGlobalProperties.GetTcpIPv4Statistics
        With pStats
            .dwRtoMin = Dword(tcp.MinimumTransmissionTimeout)
            .dwRtoMax = Dword(tcp.MaximumTransmissionTimeout)
            .dwMaxConn = Dword(tcp.MaximumConnections)
            .dwActiveOpens = Dword(tcp.ConnectionsInitiated)
            .dwPassiveOpens = Dword(tcp.ConnectionsAccepted)
            .dwAttemptFails = Dword(tcp.FailedConnectionAttempts)
            .dwEstabResets = Dword(tcp.ResetConnections)
            .dwCurrEstab = Dword(tcp.CurrentConnections)
            .dwInSegs = Dword(tcp.SegmentsReceived)
            .dwOutSegs = Dword(tcp.SegmentsSent)
            .dwRetransSegs = Dword(tcp.SegmentsResent)
            .dwInErrs = Dword(tcp.ErrorsReceived)
            .dwOutRsts = Dword(tcp.ResetsSent)
            .dwNumConns = Dword(tcp.CumulativeConnections)
        End With
        Return 0
    End Function

    Friend Function GetUdpStatistics(ByRef pStats As MIB_UDPSTATS) As Integer
        Dim udp As UdpStatistics = IPGlobalProperties.GetIPGlobalProperties.GetUdpIPv4Statistics
        With pStats
            .dwInDatagrams = Dword(udp.DatagramsReceived)
            .dwNoPorts = Dword(udp.IncomingDatagramsDiscarded)
            .dwInErrors = Dword(udp.IncomingDatagramsWithErrors)
            .dwOutDatagrams = Dword(udp.DatagramsSent)
            .dwNumAddrs = udp.UdpListeners
        End With
        Return 0
    End Function

    Friend Function GetIcmpStatistics(ByRef pStats As MIBICMPINFO) As Integer
        Dim icmp As IcmpV4Statistics = IPGlobalProperties.GetIPGlobalProperties.GetIcmpV4Statistics
        With pStats.icmpInStats
            .dwMsgs = Dword(icmp.MessagesReceived)
            .dwErrors = Dword(icmp.ErrorsReceived)
            .dwDestUnreachs = Dword(icmp.DestinationUnreachableMessagesReceived)
            .dwTimeExcds = Dword(icmp.TimeExceededMessagesReceived)
            .dwParmProbs = Dword(icmp.ParameterProblemsReceived)
            .dwSrcQuenchs = Dword(icmp.SourceQuenchesReceived)
            .dwRedirects = Dword(icmp.RedirectsReceived)
            .dwEchos = Dword(icmp.EchoRequestsReceived)
            .dwEchoReps = Dword(icmp.EchoRepliesReceived)
            .dwTimestamps = Dword(icmp.TimestampRequestsReceived)
            .dwTimestampReps = Dword(icmp.TimestampRepliesReceived)
            .dwAddrMasks = Dword(icmp.AddressMaskRequestsReceived)
            .dwAddrMaskReps = Dword(icmp.AddressMaskRepliesReceived)
        End With
        With pStats.icmpOutStats
            .dwMsgs = Dword(icmp.MessagesSent)
            .dwErrors = Dword(icmp.ErrorsSent)
            .dwDestUnreachs = Dword(icmp.DestinationUnreachableMessagesSent)
            .dwTimeExcds = Dword(icmp.TimeExceededMessagesSent)
            .dwParmProbs = Dword(icmp.ParameterProblemsSent)
            .dwSrcQuenchs = Dword(icmp.SourceQuenchesSent)
            .dwRedirects = Dword(icmp.RedirectsSent)
            .dwEchos = Dword(icmp.EchoRequestsSent)
            .dwEchoReps = Dword(icmp.EchoRepliesSent)
            .dwTimestamps = Dword(icmp.TimestampRequestsSent)
            .dwTimestampReps = Dword(icmp.TimestampRepliesSent)
            .dwAddrMasks = Dword(icmp.AddressMaskRequestsSent)
            .dwAddrMaskReps = Dword(icmp.AddressMaskRepliesSent)
        End With
        Return 0
    End Function
#End Region

#Region "user32"
    Friend Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

    Friend Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    Private Declare Function gettid Lib "libc" () As Integer

    ''' <summary>The control behind a handle, or Nothing where the handle names none.</summary>
    Private Function Window(ByVal hWnd As IntPtr) As Control
        Dim ctl As Control = Control.FromHandle(hWnd)
        Return If(ctl Is Nothing OrElse ctl.IsDisposed, Nothing, ctl)
    End Function

    ''' <summary>Copies text into an API string buffer of the given size; returns its length.</summary>
    Private Function CopyText(ByVal text As String, ByVal buffer As StringBuilder, ByVal size As Integer) As Integer
        If size < 1 Then Return 0
        buffer.Clear.Append(text, 0, Math.Min(text.Length, size - 1))
        Return buffer.Length
    End Function

    ''' <summary>Calls Mono's own native window layer (System.Windows.Forms.XplatUI).</summary>
    Private Function XplatUI(ByVal method As String, ByVal types As Type(), ByVal args As Object()) As Object
        Dim layer As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI")
        Return layer.GetMethod(method, BindingFlags.Static Or BindingFlags.NonPublic, Nothing, types, Nothing).Invoke(Nothing, args)
    End Function

    Private Function HandleOf(ByVal ctl As Control) As IntPtr
        Return If(ctl Is Nothing, IntPtr.Zero, ctl.Handle)
    End Function

    ''' <summary>The top-level windows: the open forms that sit in no other control.</summary>
    Private Function TopLevelWindows() As List(Of Control)
        Return Application.OpenForms.Cast(Of Form).Where(Function(f) f.Parent Is Nothing).Cast(Of Control).ToList
    End Function

    Friend Function EnumWindows(ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
        For Each top As Control In TopLevelWindows()
            If Not lpEnumFunc(top.Handle, lParam) Then Return False
        Next
        Return True
    End Function

    ''' <summary>Every descendant, each before its own children, as the API walks them.</summary>
    Friend Function EnumChildWindows(ByVal hWndParent As IntPtr, ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
        Dim parent As Control = Window(hWndParent)
        If parent Is Nothing Then Return False
        For Each child As Control In parent.Controls.Cast(Of Control).ToList
            If Not lpEnumFunc(child.Handle, lParam) OrElse Not EnumChildWindows(child.Handle, lpEnumFunc, lParam) Then Return False
        Next
        Return True
    End Function

    ''' <summary>GW_CHILD (5) gives the first child, GW_HWNDNEXT (2) the next window at the same level.</summary>
    Friend Function GetWindow(ByVal hWnd As IntPtr, ByVal uCmd As Integer) As IntPtr
        Dim ctl As Control = Window(hWnd)
        If ctl Is Nothing Then Return IntPtr.Zero
        If uCmd = 5 Then Return If(ctl.Controls.Count > 0, ctl.Controls(0).Handle, IntPtr.Zero)
        Dim siblings As List(Of Control) = If(ctl.Parent Is Nothing, TopLevelWindows(), ctl.Parent.Controls.Cast(Of Control).ToList)
        Dim index As Integer = siblings.IndexOf(ctl)
        Return If(index >= 0 AndAlso index + 1 < siblings.Count, siblings(index + 1).Handle, IntPtr.Zero)
    End Function

    Friend Function GetParent(ByVal hWnd As IntPtr) As IntPtr
        Dim ctl As Control = Window(hWnd)
        Return If(ctl Is Nothing, IntPtr.Zero, HandleOf(ctl.Parent))
    End Function

    ''' <summary>Moves the native window only, as the API does; the control keeps its place in WinForms.</summary>
    Friend Function SetParent(ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
        If Window(hWndChild) Is Nothing Then Return IntPtr.Zero
        Return CType(XplatUI("SetParent", {GetType(IntPtr), GetType(IntPtr)}, {hWndChild, hWndNewParent}), IntPtr)
    End Function

    Friend Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer
        Dim ctl As Control = Window(hWnd)
        Return If(ctl Is Nothing, 0, CopyText(ctl.Text, lpString, nMaxCount))
    End Function

    Friend Function GetWindowTextLength(ByVal hWnd As IntPtr) As Integer
        Dim ctl As Control = Window(hWnd)
        Return If(ctl Is Nothing, 0, ctl.Text.Length)
    End Function

    ''' <summary>The class of a window here is its control's type name.</summary>
    Friend Function GetClassName(ByVal hWnd As IntPtr, ByVal lpClassName As StringBuilder, ByVal nMaxCount As Integer) As Integer
        Dim ctl As Control = Window(hWnd)
        Return If(ctl Is Nothing, 0, CopyText(ctl.GetType.Name, lpClassName, nMaxCount))
    End Function

    Friend Function IsWindow(ByVal hWnd As IntPtr) As Boolean
        Return Window(hWnd) IsNot Nothing
    End Function

    Friend Function IsWindowVisible(ByVal hWnd As IntPtr) As Boolean
        Dim ctl As Control = Window(hWnd)
        Return ctl IsNot Nothing AndAlso ctl.Visible
    End Function

    Friend Function IsWindowEnabled(ByVal hWnd As IntPtr) As Boolean
        Dim ctl As Control = Window(hWnd)
        Return ctl IsNot Nothing AndAlso ctl.Enabled
    End Function

    ''' <summary>Returns True when the window was disabled before.</summary>
    Friend Function EnableWindow(ByVal hWnd As IntPtr, ByVal bEnable As Boolean) As Boolean
        Dim ctl As Control = Window(hWnd)
        If ctl Is Nothing Then Return False
        Dim wasDisabled As Boolean = Not ctl.Enabled
        ctl.Enabled = bEnable
        Return wasDisabled
    End Function

    Friend Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
        Dim ctl As Control = Window(hWnd)
        If ctl Is Nothing Then Return 0
        lpdwProcessId = System.Diagnostics.Process.GetCurrentProcess.Id
        Return CInt(ctl.Invoke(New Func(Of Integer)(AddressOf gettid)))
    End Function

    Friend Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
        Dim ctl As Control = Window(hWnd)
        If ctl Is Nothing Then Return False
        Dim bounds As Rectangle = If(ctl.Parent Is Nothing, ctl.Bounds, ctl.Parent.RectangleToScreen(ctl.Bounds))
        lpRect = New RECT With {.Left = bounds.Left, .Top = bounds.Top, .Right = bounds.Right, .Bottom = bounds.Bottom}
        Return True
    End Function

    ''' <summary>A form's bounds from before SW_MAXIMIZE or SW_MINIMIZE, until SW_NORMAL or SW_RESTORE.</summary>
    Private ReadOnly _normalBounds As New Dictionary(Of Form, Rectangle)

    ''' <summary>
    ''' SW_HIDE (0) and SW_SHOW (5) set the visibility; the others also set a form's state. Mono
    ''' reads a form that the window manager maximized back as Normal and so leaves it maximized:
    ''' SW_NORMAL (1) and SW_RESTORE (9) show it anew, which drops the window manager's state,
    ''' and give it its bounds from before.
    ''' </summary>
    Friend Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
        Dim ctl As Control = Window(hWnd)
        If ctl Is Nothing Then Return False
        Dim wasVisible As Boolean = ctl.Visible
        ctl.Visible = nCmdShow <> 0
        Dim frm As Form = TryCast(ctl, Form)
        If frm IsNot Nothing Then
            If (nCmdShow = 3 OrElse nCmdShow = 6) AndAlso Not _normalBounds.ContainsKey(frm) Then _normalBounds(frm) = frm.Bounds
            Select Case nCmdShow
                Case 1, 9
                    frm.WindowState = FormWindowState.Normal
                    Dim bounds As Rectangle
                    If _normalBounds.TryGetValue(frm, bounds) Then
                        _normalBounds.Remove(frm)
                        frm.Visible = False
                        frm.Visible = True
                        frm.Bounds = bounds
                    End If
                Case 3 : frm.WindowState = FormWindowState.Maximized
                Case 6 : frm.WindowState = FormWindowState.Minimized
            End Select
        End If
        Return wasVisible
    End Function

    ''' <summary>Only the z-order part: HWND_TOPMOST (-1) or HWND_NOTOPMOST (-2) for a form.</summary>
    Friend Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
        Dim frm As Form = TryCast(Window(hWnd), Form)
        If frm Is Nothing Then Return False
        If hWndInsertAfter.ToInt32 = -1 OrElse hWndInsertAfter.ToInt32 = -2 Then frm.TopMost = hWndInsertAfter.ToInt32 = -1
        Return True
    End Function

    ''' <summary>
    ''' BM_CLICK clicks a button and WM_CUT, WM_COPY and WM_PASTE act on a text box; every other
    ''' message goes to the control's own window procedure.
    ''' </summary>
    Friend Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        Dim ctl As Control = Window(hWnd)
        If ctl Is Nothing Then Return IntPtr.Zero
        Dim text As TextBoxBase = TryCast(ctl, TextBoxBase)
        Select Case Msg
            Case &HF5
                If TypeOf ctl Is IButtonControl Then CType(ctl, IButtonControl).PerformClick()
            Case &H300
                If text IsNot Nothing Then text.Cut()
            Case &H301
                If text IsNot Nothing Then text.Copy()
            Case &H302
                If text IsNot Nothing Then text.Paste()
            Case Else
                Dim args As Object() = {Message.Create(hWnd, Msg, wParam, lParam)}
                XplatUI("SendMessage", {GetType(Message).MakeByRefType}, args)
                Return CType(args(0), Message).Result
        End Select
        Return IntPtr.Zero
    End Function

    Friend Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
        Dim ctl As Control = Window(hWnd)
        If ctl Is Nothing Then Return False
        ctl.BeginInvoke(New Action(Sub() SendMessage(hWnd, Msg, wParam, lParam)))
        Return True
    End Function

    ''' <summary>A form's menu is its MainMenuStrip; a drop-down is a submenu.</summary>
    Friend Function GetMenu(ByVal hWnd As IntPtr) As IntPtr
        Dim frm As Form = TryCast(Window(hWnd), Form)
        Return If(frm Is Nothing, IntPtr.Zero, HandleOf(frm.MainMenuStrip))
    End Function

    Private Function MenuItem(ByVal hMenu As IntPtr, ByVal nPos As Integer) As ToolStripItem
        Dim strip As ToolStrip = TryCast(Window(hMenu), ToolStrip)
        Return If(strip Is Nothing OrElse nPos < 0 OrElse nPos >= strip.Items.Count, Nothing, strip.Items(nPos))
    End Function

    Friend Function GetMenuItemCount(ByVal hMenu As IntPtr) As Integer
        Dim strip As ToolStrip = TryCast(Window(hMenu), ToolStrip)
        Return If(strip Is Nothing, -1, strip.Items.Count)
    End Function

    ''' <summary>An item's id here is its position from 1; a submenu gives -1 and a separator 0.</summary>
    Friend Function GetMenuItemID(ByVal hMenu As IntPtr, ByVal nPos As Integer) As Integer
        Dim item As ToolStripItem = MenuItem(hMenu, nPos)
        If item Is Nothing OrElse GetSubMenu(hMenu, nPos) <> IntPtr.Zero Then Return -1
        Return If(TypeOf item Is ToolStripSeparator, 0, nPos + 1)
    End Function

    Friend Function GetSubMenu(ByVal hMenu As IntPtr, ByVal nPos As Integer) As IntPtr
        Dim item As ToolStripMenuItem = TryCast(MenuItem(hMenu, nPos), ToolStripMenuItem)
        Return If(item IsNot Nothing AndAlso item.HasDropDownItems, item.DropDown.Handle, IntPtr.Zero)
    End Function

    ''' <summary>Only by position (MF_BYPOSITION), as the program asks.</summary>
    Friend Function GetMenuString(ByVal hMenu As IntPtr, ByVal uIDItem As Integer, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer, ByVal uFlag As Integer) As Integer
        Dim item As ToolStripItem = MenuItem(hMenu, uIDItem)
        Return If(item Is Nothing, 0, CopyText(item.Text, lpString, nMaxCount))
    End Function
#End Region

End Module
