Imports System.Net
Imports System.Xml

Public Class frmNetSpy

    ''' <summary>
    ''' Five 4-byte fields make each row 20 bytes. Rows are copied out of the table buffer as raw
    ''' bytes, so the field order must match the native row.
    ''' </summary>
    Private Structure MIB_TCPROW
        Dim dwState As Integer
        Dim dwLocalAddr As Integer
        Dim dwLocalPort As Integer
        Dim dwRemoteAddr As Integer
        Dim dwRemotePort As Integer
    End Structure

    ''' <summary>
    ''' Two 4-byte fields make each UDP row 8 bytes.
    ''' </summary>
    Private Structure MIB_UDPROW
        Dim dwLocalAddr As Integer
        Dim dwLocalPort As Integer
    End Structure

    ' Win32 API calls for resolving network information
    Private Declare Function lstrcpyA Lib "kernel32" (ByVal ret As String, ByVal ptr As IntPtr) As IntPtr
    Private Declare Function lstrlenA Lib "kernel32" (ByVal ptr As IntPtr) As Integer
    ''' <summary>
    ''' inet_ntoa returns a pointer to a buffer inside Winsock that the next call overwrites, so
    ''' GetStrFromPtrA copies the text out at once.
    ''' </summary>
    Private Declare Function inet_ntoa Lib "wsock32" (ByVal addr As Integer) As IntPtr
    ''' <summary>
    ''' Ports sit in network byte order in the low 16 bits, and ntohs swaps them. Port 80 read as
    ''' 20480 (0x5000) becomes 80.
    ''' </summary>
    Private Declare Function ntohs Lib "wsock32" (ByVal addr As Integer) As Integer

    ' Constants
    Const ERROR_SUCCESS As Integer = 0
    ''' <summary>
    ''' These codes start at 0, but the table reports states one higher (CLOSED is 1), so every
    ''' comparison below subtracts 1 from dwState.
    ''' </summary>
    Const MIB_TCP_STATE_CLOSED As Integer = 0
    Const MIB_TCP_STATE_LISTEN As Integer = 1
    Const MIB_TCP_STATE_SYN_SENT As Integer = 2
    Const MIB_TCP_STATE_SYN_RCVD As Integer = 3
    Const MIB_TCP_STATE_ESTAB As Integer = 4
    Const MIB_TCP_STATE_FIN_WAIT1 As Integer = 5
    Const MIB_TCP_STATE_FIN_WAIT2 As Integer = 6
    Const MIB_TCP_STATE_CLOSE_WAIT As Integer = 7
    Const MIB_TCP_STATE_CLOSING As Integer = 8
    Const MIB_TCP_STATE_LAST_ACK As Integer = 9
    Const MIB_TCP_STATE_TIME_WAIT As Integer = 10
    Const MIB_TCP_STATE_DELETE_TCB As Integer = 11

	#Region " Global Variables "

    Private portNames As Xml.XmlNode = Nothing

	#End Region

	#Region " Private Methods "

    Private Function c_port(ByVal s As Integer) As Integer
        'conversion port TCP/UDP
        's:portnum
        's sono 2 byte della coppia IP:Port
        Try
            c_port = Asc(Mid(s, 1, 1)) * 256 + Asc(Mid(s, 2, 1))
        Catch
            c_port = 0
        End Try
    End Function
    Private Function c_ip(ByVal s As Integer) As String
        'conversion IP
        's:IPnum
        's sono 4 byte della coppia IP:Port
        c_ip = Asc(Mid(s, 1, 1)) & "." & Asc(Mid(s, 2, 1)) & "." & Asc(Mid(s, 3, 1)) & "." & Asc(Mid(s, 4, 1))
    End Function
    ''' <summary>
    ''' Takes the zero-based code, and anything outside 0 to 11 becomes "UNDEFINED".
    ''' mnuPacketSpy_Click compares against the "ESTABLISHED" text, so keep the two in step.
    ''' </summary>
    Private Function c_state(ByVal s As Integer) As String
        'conversion status code to string
        's:code
        Select Case s
            Case MIB_TCP_STATE_CLOSED
                c_state = "CLOSED"
            Case MIB_TCP_STATE_LISTEN
                c_state = "LISTENING"
            Case MIB_TCP_STATE_SYN_SENT
                c_state = "SYN_SENT"
            Case MIB_TCP_STATE_SYN_RCVD
                c_state = "SYN_RCVD"
            Case MIB_TCP_STATE_ESTAB
                c_state = "ESTABLISHED"
            Case MIB_TCP_STATE_FIN_WAIT1
                c_state = "FIN_WAIT1"
            Case MIB_TCP_STATE_FIN_WAIT2
                c_state = "FIN_WAIT2"
            Case MIB_TCP_STATE_CLOSE_WAIT
                c_state = "CLOSE_WAIT"
            Case MIB_TCP_STATE_CLOSING
                c_state = "CLOSING"
            Case MIB_TCP_STATE_LAST_ACK
                c_state = "LAST_ACK"
            Case MIB_TCP_STATE_TIME_WAIT
                c_state = "TIME_WAIT"
            Case MIB_TCP_STATE_DELETE_TCB
                c_state = "DELETE_TCB"
            Case Else
                c_state = "UNDEFINED"
        End Select
    End Function
    Private Function GetInetStrFromPtr(ByVal Address As Integer) As String
        'Retrieve IP Address from pointer.
        'Convert IPnumber to string
        GetInetStrFromPtr = GetStrFromPtrA(inet_ntoa(Address))
    End Function
    ''' <summary>
    ''' The length is read first so the returned string has exactly the native string's length.
    ''' </summary>
    Private Function GetStrFromPtrA(ByVal lpszA As IntPtr) As String
        'Retrieve an ANSI string from pointer.
        GetStrFromPtrA = New String(Chr(0), lstrlenA(lpszA))
        lstrcpyA(GetStrFromPtrA, lpszA)
    End Function
    ''' <summary>
    ''' Returns the input unchanged when the lookup fails.
    ''' </summary>
    Private Function IPToHostName(ByVal IPAddress As String) As String
        'Convert an IP address to a Windows hostname
        IPToHostName = IPAddress
        Try
            Dim hostEntry As IPHostEntry = Dns.GetHostEntry(IPAddress)
            IPToHostName = hostEntry.HostName
        Catch
        End Try
    End Function
    ''' <summary>
    ''' A literal IP comes back unchanged. Otherwise the first resolved address is used, and on
    ''' failure the name itself.
    ''' </summary>
    Private Function HostNameToIP(ByVal HostName As String) As String
        'Convert a hostname to an IP address
        HostNameToIP = HostName
        Dim ip As IPAddress = Nothing
        If Net.IPAddress.TryParse(HostName, ip) = False Then
            Try
                Dim hostEntry As IPHostEntry = Dns.GetHostEntry(HostName)
                HostNameToIP = hostEntry.AddressList(0).ToString()
            Catch
            End Try
        End If
    End Function
    Private Function FormatIPForDisplay(ByVal IPAddress As String) As String
        ' Format an IP address for display in the ListView.
        If mnuResolveAddresses.Checked Then
            ' Resolve local addresses
            If IPAddress = "0.0.0.0" Then
                Return IPToHostName("127.0.0.1")
            ElseIf IPAddress = "127.0.0.1" Then
                Return "localhost"
            End If
        End If

        ' Format default IP address into something viewable
        If IPAddress = "" Then
            Return "0.0.0.0"
        End If

        Return IPAddress
    End Function
    ''' <summary>
    ''' Looks the number up in the port list loaded in frmNetSpy_Load. A number with no entry is
    ''' returned as given.
    ''' </summary>
    Private Function FormatPortForDisplay(ByVal PortNum As String) As String
        ' Format a port based upon user data
        If mnuResolvePortNames.Checked Then
            ' Resolve port numbers
            Dim portNode As XmlNode = portNames.SelectSingleNode("port[@num='" & PortNum & "']")
            If Not portNode Is Nothing Then
                Return portNode.Attributes("name").Value
            End If
        End If

        Return PortNum
    End Function
    ''' <summary>
    ''' Reverse of FormatPortForDisplay. When several entries share a name, the first in the list
    ''' wins. Text that matches no name, such as a plain number, passes through.
    ''' </summary>
    Private Function GetPortNumber(ByVal PortName As String) As String
        ' Look for the port number based upon displayed data
        Dim portNode As XmlNode = portNames.SelectSingleNode("port[@name='" & PortName & "']")
        If Not portNode Is Nothing Then
            Return portNode.Attributes("num").Value
        End If

        Return PortName
    End Function
    Private Sub _showWaitCursor(ByVal bShow As Boolean)
        ' Show/hide a wait cursor over the form
        If bShow Then
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If
    End Sub

	#End Region

	#Region " Control Events "

    ''' <summary>
    ''' Rebuilds the whole list synchronously on the UI thread, so with address resolution on each
    ''' row can wait on a DNS lookup. Menu handlers and Shown also call this directly with Nothing
    ''' arguments.
    ''' </summary>
    Private Sub timerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerRefresh.Tick
        ' Refresh network status
        _showWaitCursor(True)

        lvNetSpy.Items.Clear()
        lblStatus.Text = ""
        Dim sortTable As Integer
        Dim nbyte() As Byte
        Dim rowCount As Integer
        Dim counter As Integer
        Dim size As Integer
        Dim Total As Integer = 0
        Dim Connected As Integer = 0


        nbyte = New Byte() {}
        size = 0
        sortTable = 1 'Sort the table
        ' This first call has no buffer and only writes the required byte count into size.
        GetTcpTable(Nothing, size, sortTable)
        ' Makes an array of exactly size bytes, which is empty if size is still 0.
        ReDim nbyte(size - 1)

        ' If the table grew since the size query, this call does not return ERROR_SUCCESS and no
        ' TCP rows are added this time.
        If GetTcpTable(nbyte, size, sortTable) = ERROR_SUCCESS Then
            Dim ptrres As IntPtr
            Dim rowlen As Integer
            Dim RowTCP As MIB_TCPROW
            rowlen = Runtime.InteropServices.Marshal.SizeOf(GetType(MIB_TCPROW)) 'Length of each row
            'Retrieve the number of rows. (DWORD -> 4 bytes=int)
            rowCount = BitConverter.ToInt32(nbyte, 0)
            For counter = 0 To rowCount - 1
                'Retrieve each record separately. Needs to be allocated upon each record retrieval.
                ptrres = Runtime.InteropServices.Marshal.AllocHGlobal(rowlen) 'Temp buffer
                ' Rows follow the 4-byte count, so row n starts at 4 + n * rowlen. For example,
                ' TCP row 2 starts at 4 + 2 * 20 = 44.
                Runtime.InteropServices.Marshal.Copy(nbyte, 4 + (counter * rowlen), ptrres, rowlen) 'Start right after offset 4 = next row.
                RowTCP = Runtime.InteropServices.Marshal.PtrToStructure(ptrres, GetType(MIB_TCPROW))
                'The values are located inside the "row" structure.
                Runtime.InteropServices.Marshal.FreeHGlobal(ptrres) 'Free allocation
                ' With unconnected endpoints hidden, only ESTABLISHED rows are listed, but Total
                ' below still counts every row.
                If mnuShowUnconnectedEndpoints.Checked Or (RowTCP.dwState - 1) = MIB_TCP_STATE_ESTAB Then
                    With RowTCP
                        ' Listening rows have no peer, so their remote column gets a fixed
                        ' placeholder.
                        If (.dwState - 1) <> MIB_TCP_STATE_LISTEN Then
                            Dim lviTcp = lvNetSpy.Items.Add("Tcp")
                            ' mnuPacketSpy_Click splits the "address: port" text on ':', so the
                            ' separator must stay.
                            lviTcp.SubItems.Add(FormatIPForDisplay(GetInetStrFromPtr(.dwLocalAddr)) & ": " & FormatPortForDisplay(ntohs(.dwLocalPort).ToString))
                            lviTcp.SubItems.Add(FormatIPForDisplay(GetInetStrFromPtr(.dwRemoteAddr)) & ": " & FormatPortForDisplay(ntohs(.dwRemotePort).ToString))
                            lviTcp.SubItems.Add(c_state(.dwState - 1))
                            lviTcp = Nothing
                            If (.dwState - 1) = MIB_TCP_STATE_ESTAB Then
                                Connected += 1
                            End If
                        Else
                            ' Endpoint is listening
                            Dim lviTcp = lvNetSpy.Items.Add("Tcp")
                            lviTcp.SubItems.Add(FormatIPForDisplay(GetInetStrFromPtr(.dwLocalAddr)) & ": " & FormatPortForDisplay(ntohs(.dwLocalPort).ToString))
                            lviTcp.SubItems.Add("0.0.0.0: 0")
                            lviTcp.SubItems.Add(c_state(.dwState - 1))
                            lviTcp = Nothing
                        End If
                    End With
                End If
                Total += 1
            Next
        End If 'TCP


        size = 0
        GetUdpTable(Nothing, size, sortTable)
        ReDim nbyte(size - 1)
        If GetUdpTable(nbyte, size, sortTable) = ERROR_SUCCESS Then
            Dim ptrres As IntPtr
            Dim rowlen As Integer
            Dim RowUDP As MIB_UDPROW
            rowlen = Runtime.InteropServices.Marshal.SizeOf(GetType(MIB_UDPROW))
            rowCount = BitConverter.ToInt32(nbyte, 0)
            For counter = 0 To rowCount - 1
                'Retrieve each record separately. Needs to be allocated upon each record retrieval.
                ptrres = Runtime.InteropServices.Marshal.AllocHGlobal(rowlen) 'Temp buffer
                ' Same layout as TCP with 8-byte rows, so row 3 starts at 4 + 3 * 8 = 28.
                Runtime.InteropServices.Marshal.Copy(nbyte, 4 + (counter * rowlen), ptrres, rowlen) 'Start right after offset 4 = next row.
                RowUDP = Runtime.InteropServices.Marshal.PtrToStructure(ptrres, GetType(MIB_UDPROW))
                'The values is located inside the "row" structure.
                Runtime.InteropServices.Marshal.FreeHGlobal(ptrres) 'Free allocation
                ' UDP rows are listed only when unconnected endpoints are shown, but they are
                ' counted either way.
                If mnuShowUnconnectedEndpoints.Checked Then
                    With RowUDP
                        Dim lviUdp = lvNetSpy.Items.Add("Udp")
                        lviUdp.SubItems.Add(FormatIPForDisplay(GetInetStrFromPtr(.dwLocalAddr)) & ": " & FormatPortForDisplay(ntohs(.dwLocalPort).ToString))
                        ' UDP has no remote end or state, so the remote and status columns get
                        ' placeholders. The empty status sends these rows down the local-port path
                        ' in mnuPacketSpy_Click.
                        lviUdp.SubItems.Add("*.*.*.*: *")
                        lviUdp.SubItems.Add("")
                        lviUdp = Nothing
                    End With
                End If
                Total += 1
            Next
        End If
        'UDP

        ' Display status information
        lblStatus.Text = String.Format("{0} connected endpoint(s) out of {1} endpoint(s) found", Connected.ToString("###,##0"), Total.ToString("###,##0"))

        _showWaitCursor(False)
    End Sub
    Private Sub mnuPacketSpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPacketSpy.Click
        ' Spy on the process for direct connections to the selected port
        If lvNetSpy.SelectedItems.Count > 0 Then
            Dim protocolName As String
            With lvNetSpy.SelectedItems(0)
                protocolName = .Text

                Dim state As String = .SubItems(3).Text
                Dim portNumber As String
                Dim remoteAddress As String

                ' An established row takes its port and address from the remote end. Every other
                ' state, including UDP's empty one, uses the local port with no address.
                If state = "ESTABLISHED" Then
                    ' The state may be ESTABLISHED, which indicates a endpoint in the process of receiving.
                    ' In the event of an ESTABLISHED state, retrieve the port number from the Remote Address
                    portNumber = ""
                    If .SubItems(2).Text.Contains(":") Then
                        portNumber = .SubItems(2).Text.Split(New Char() {":"c})(1).Trim()
                    End If

                    ' Retrieve the address
                    remoteAddress = ""
                    If .SubItems(2).Text.Contains(":") Then
                        remoteAddress = .SubItems(2).Text.Split(New Char() {":"c})(0).Trim()
                    End If

                    ' Attempt to resolve port names
                    If mnuResolvePortNames.Checked Then
                        ' Turns a displayed port name back into its number, since the port column
                        ' may hold a name.
                        portNumber = GetPortNumber(portNumber)
                    End If

                    If remoteAddress = "localhost" Then
                        ' Current address was resolved from "localhost" to current host ip, make it blank again
                        remoteAddress = ""
                    ElseIf mnuResolveAddresses.Checked Then
                        ' Convert the current host IP, if applicable
                        remoteAddress = HostNameToIP(remoteAddress)
                    End If

                    Dim frmPS = New frmPacketSpy(protocolName, portNumber, remoteAddress)
                    frmPS.Show(Me)
                    frmPS = Nothing
                Else
                    ' Ensure the state is not in any way connected
                    ' Retrieve the port number from the local address
                    portNumber = ""
                    If .SubItems(1).Text.Contains(":") Then
                        portNumber = .SubItems(1).Text.Split(New Char() {":"c})(1).Trim()
                    End If

                    ' Attempt to resolve the port name
                    If mnuResolvePortNames.Checked Then
                        portNumber = GetPortNumber(portNumber)
                    End If

                    Dim frmPS = New frmPacketSpy(protocolName, portNumber, "")
                    frmPS.Show(Me)
                    frmPS = Nothing
                End If
            End With
        End If
    End Sub
    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        ' Refresh network stats
        timerRefresh_Tick(Nothing, Nothing)
    End Sub
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        ' Copy selected ListView items to the clipboard
        If lvNetSpy.SelectedItems.Count > 0 Then
            Try
                Dim listClipboard As String = lvNetSpy.SelectedItems(0).Text & vbTab

                ' Columns are joined by tabs with no trailing tab, giving
                ' "Tcp<tab>local<tab>remote<tab>state".
                For iCount As Integer = 1 To lvNetSpy.SelectedItems(0).SubItems.Count - 1
                    listClipboard &= lvNetSpy.SelectedItems(0).SubItems(iCount).Text
                    If iCount < lvNetSpy.SelectedItems(0).SubItems.Count - 1 Then
                        listClipboard &= vbTab
                    End If
                Next

                Clipboard.SetText(listClipboard, TextDataFormat.Text)
            Catch
                ' in case the copy fails, do nothing
            End Try
        End If
    End Sub
    Private Sub mnuResolveAddresses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResolveAddresses.Click
        ' Resolve addresses
        timerRefresh_Tick(Nothing, Nothing)
    End Sub
    Private Sub mnuResolvePortNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResolvePortNames.Click
        ' Resolve port names
        timerRefresh_Tick(Nothing, Nothing)
    End Sub
    Private Sub mnuShowUnconnectedEndpoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowUnconnectedEndpoints.Click
        ' Show all endpoints (connected or not)
        timerRefresh_Tick(Nothing, Nothing)
    End Sub
    Private Sub mnuAutoRefresh0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoRefresh0.Click
        ' Don't automatically refresh anything
        timerRefresh.Stop()

        ' Keeps exactly one interval item checked.
        mnuAutoRefresh0.Checked = True
        mnuAutoRefresh5.Checked = False
        mnuAutoRefresh15.Checked = False
        mnuAutoRefresh30.Checked = False
    End Sub
    Private Sub mnuAutoRefresh5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoRefresh5.Click
        ' Refresh every 5 seconds
        timerRefresh.Interval = 5000
        timerRefresh.Start()

        mnuAutoRefresh0.Checked = False
        mnuAutoRefresh5.Checked = True
        mnuAutoRefresh15.Checked = False
        mnuAutoRefresh30.Checked = False
    End Sub
    Private Sub mnuAutoRefresh15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoRefresh15.Click
        ' Refresh every 15 seconds
        timerRefresh.Interval = 15000
        timerRefresh.Start()

        mnuAutoRefresh0.Checked = False
        mnuAutoRefresh5.Checked = False
        mnuAutoRefresh15.Checked = True
        mnuAutoRefresh30.Checked = False
    End Sub
    Private Sub mnuAutoRefresh30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoRefresh30.Click
        ' Refresh every 30 seconds
        timerRefresh.Interval = 30000
        timerRefresh.Start()

        mnuAutoRefresh0.Checked = False
        mnuAutoRefresh5.Checked = False
        mnuAutoRefresh15.Checked = False
        mnuAutoRefresh30.Checked = True
    End Sub

    Private Sub frmNetSpy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim newDoc As New XmlDocument
        ' portNames must be set before any refresh because the port lookups use it. Shown, which
        ' triggers the first refresh, comes after Load.
        newDoc.LoadXml(GetResourceString("xml_ports"))

        portNames = newDoc.SelectSingleNode("/ports")
    End Sub
    Private Sub frmNetSpy_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Initial forms update
        timerRefresh_Tick(Nothing, Nothing)
    End Sub
    Private Sub lblIcon_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIcon.DoubleClick
        ' View stats
        Static View As frmNetStats = Nothing

        ' The Static keeps one stats window across double-clicks. A closed window is disposed, so
        ' a new one is created.
        If View IsNot Nothing AndAlso Not View.IsDisposed Then
            View.Focus()
        Else
            View = New frmNetStats()
            View.Show(Me)
        End If
    End Sub
    Private Sub lvNetSpy_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvNetSpy.DoubleClick
        ' Open the packet spy for the selected endpoint
        mnuPacketSpy.PerformClick()
    End Sub

	#End Region

End Class
