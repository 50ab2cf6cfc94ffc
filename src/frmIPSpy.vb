' Runs a test window with a client side and a server side, each sending and receiving raw bytes
' over TCP or UDP and showing them in four hex boxes backed by growable byte buffers. The Connect
' and Listen buttons create the socket objects and hand them callbacks. Those callbacks may arrive
' off the UI thread, so they re-enter themselves through Invoke, then append received bytes to the
' In buffers and update labels and traffic counters. Each command button's Tag records whether its
' side is active, and the protocol radio buttons stay locked while either side is. Status labels
' show short-lived messages that a timer replaces with steady text, while a floating edit toolbar
' follows the hovered hex box and acts on the last box focused or hovered.
Option Explicit On
#Region " Imports "
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
#End Region

Public Class frmIPSpy

#Region " Declarations "
    ''' <summary>
    ''' One socket object per role. Each is Nothing while its role is idle, and the command handlers
    ''' dispose it and set it back to Nothing when the role stops or fails to start.
    ''' </summary>
    Private _udpClient As clsUdpClient = Nothing
    Private _udpServer As clsUdpServer = Nothing
    Private _tcpClient As clsTcpClient = Nothing
    Private _tcpServer As clsTcpServer = Nothing
    ''' <summary>
    ''' The client most recently accepted by _tcpServer. Server-side TCP sends go only to it, and
    ''' each new connection takes its place.
    ''' </summary>
    Private _tcpServerClient As clsTcpClient = Nothing

    ''' <summary>
    ''' Buffers behind the four hex boxes. The In buffers collect received bytes, and the Out
    ''' buffers hold what the Send buttons transmit, always in full.
    ''' </summary>
    Private _clientIn As Be.Windows.Forms.DynamicByteProvider = Nothing
    Private _clientOut As Be.Windows.Forms.DynamicByteProvider = Nothing
    Private _serverIn As Be.Windows.Forms.DynamicByteProvider = Nothing
    Private _serverOut As Be.Windows.Forms.DynamicByteProvider = Nothing

    ''' <summary>
    ''' The hex box that the toolbar buttons and Ctrl+X/C/V and F3 act on. It is set on focus or
    ''' mouse entry and stays Nothing until then, which each toolbar handler checks before use.
    ''' </summary>
    Private srcHex As Be.Windows.Forms.HexBox = Nothing

    ''' <summary>
    ''' For each side: the steady status text the timer restores (empty means there is nothing to
    ''' restore), the bytes received since the label last went back to steady text, and the time of
    ''' the last transient message.
    ''' </summary>
    Private clientText As String = "", clientBytes As Integer = 0, clientUpdate As Date = Nothing
    Private serverText As String = "", serverBytes As Integer = 0, serverUpdate As Date = Nothing

    ''' <summary>
    ''' BytesPerLine is the hex-box width at the form's minimum size; UpdateExpires is how many
    ''' seconds a transient status is kept before the timer restores the steady text.
    ''' </summary>
    Private Const BytesPerLine As Integer = 8, UpdateExpires As Integer = 5
    ''' <summary>
    ''' Passed to the TCP server constructor as its client limit.
    ''' </summary>
    Private Const DefaultMaxClients As Integer = 1

    ''' <summary>
    ''' The connected peers and what went each way since the last connect or listen; a packet is
    ''' one send or one received block. Connection Details (frmIPStats) reads them.
    ''' </summary>
    Public ReadOnly Property ClientDisplayText As String = ""
    ''' <summary>
    ''' The handlers add to the hidden backing fields, such as _ClientBytesRecvCount, because the
    ''' properties themselves are read-only; a successful connect or listen zeroes the four counters
    ''' of its side.
    ''' </summary>
    Public ReadOnly Property ClientBytesRecvCount As Long
    Public ReadOnly Property ClientBytesSentCount As Long
    Public ReadOnly Property ClientPacketsRecvCount As Long
    Public ReadOnly Property ClientPacketsSentCount As Long
    Public ReadOnly Property ServerDisplayText As String = ""
    Public ReadOnly Property ServerBytesRecvCount As Long
    Public ReadOnly Property ServerBytesSentCount As Long
    Public ReadOnly Property ServerPacketsRecvCount As Long
    Public ReadOnly Property ServerPacketsSentCount As Long
#End Region

#Region " Functions "
    ''' <summary>
    ''' Gives a control's position relative to its top-level form by adding up the Left and Top of
    ''' the control and each parent below the form. It is used to place the floating toolbar over a
    ''' hex box.
    ''' </summary>
    Public Function LocationToClient(ByVal obj As Control) As Point
        Dim x, y As Integer
        x = 0 : y = 0
        ' The form itself is not added. A box at (10,20) inside a panel at (5,30) on the form
        ' gives (15,50), then 1 is added to each axis.
        While obj IsNot Nothing AndAlso Not obj.Equals(obj.TopLevelControl)
            x += obj.Left : y += obj.Top
            obj = obj.Parent
        End While
        ' The one-pixel offset puts the toolbar just inside the box's corner, giving (16,51) in
        ' the example above.
        Return New Point(x + 1, y + 1)
    End Function

    ''' <summary>
    ''' Handles data from the UDP client. When called off the UI thread it calls itself again
    ''' through Invoke with the same bytes and returns what that call returns, so the buffer and
    ''' controls are touched only on the UI thread.
    ''' </summary>
    Public Function UdpClientDataRecvByteCallback(ByVal byteData As Byte()) As Byte()
        If Me.InvokeRequired Then
            Return CType(Me.Invoke(New clsUdpClient.UdpClientDataRecvByteFunc(AddressOf Me.UdpClientDataRecvByteCallback), New Object() {byteData}), Byte())
        End If
        ' The bytes are appended to the client In buffer. The box is repainted, its scroll bar is
        ' turned off and on again for the new length, and the caret moves to the end so the newest
        ' byte is scrolled into view.
        Me._clientIn.Bytes.AddRange(byteData)
        Me.hexClientIn.Refresh()
        Me.hexClientIn.VScrollBarVisible = False
        Me.hexClientIn.VScrollBarVisible = True
        Me.hexClientIn.SelectionStart = Me.hexClientIn.ByteProvider.Length
        Me.hexClientIn.ScrollByteIntoView(Me.hexClientIn.SelectionStart - 1)
        ' clientBytes is a running tally shown in the label. For example, blocks of 10 and 6 bytes
        ' before the timer reverts the label show "Recv 16 byte(s)". The property counters grow by
        ' the byte count and by one packet per call.
        Me.clientBytes += byteData.Length
        Me._ClientBytesRecvCount += byteData.Length : Me._ClientPacketsRecvCount += 1
        Me.lblClient.Text = "Client: Recv " & Me.clientBytes.ToString & " byte(s)"
        ' This stamp restarts the timer's wait before the steady text returns.
        Me.clientUpdate = Now
        ' The callback always hands back an empty byte array.
        Return CType(Array.CreateInstance(GetType(Byte), 0), Byte())
    End Function

    ''' <summary>
    ''' Same steps as UdpClientDataRecvByteCallback, but it feeds the server In buffer, lblServer,
    ''' serverBytes and the server counters.
    ''' </summary>
    Public Function UdpServerDataRecvByteCallback(ByVal byteData As Byte()) As Byte()
        If Me.InvokeRequired Then
            Return CType(Me.Invoke(New clsUdpServer.UdpServerDataRecvByteFunc(AddressOf Me.UdpServerDataRecvByteCallback), New Object() {byteData}), Byte())
        End If
        Me._serverIn.Bytes.AddRange(byteData)
        Me.hexServerIn.Refresh()
        Me.hexServerIn.VScrollBarVisible = False
        Me.hexServerIn.VScrollBarVisible = True
        Me.hexServerIn.SelectionStart = Me.hexServerIn.ByteProvider.Length
        Me.hexServerIn.ScrollByteIntoView(Me.hexServerIn.SelectionStart - 1)
        Me.serverBytes += byteData.Length
        Me._ServerBytesRecvCount += byteData.Length : Me._ServerPacketsRecvCount += 1
        Me.lblServer.Text = "Server: Recv " & Me.serverBytes.ToString & " byte(s)"
        Me.serverUpdate = Now
        Return CType(Array.CreateInstance(GetType(Byte), 0), Byte())
    End Function

    ''' <summary>
    ''' The TCP twin of UdpClientDataRecvByteCallback. btnClientCmd_Click hands it to
    ''' _tcpClient.StartListen, and it fills the same client buffer and counters.
    ''' </summary>
    Public Function TcpClientDataRecvByteCallback(ByVal byteData As Byte()) As Byte()
        If Me.InvokeRequired Then
            Return CType(Me.Invoke(New clsTcpClient.TcpClientDataRecvByteFunc(AddressOf Me.TcpClientDataRecvByteCallback), New Object() {byteData}), Byte())
        End If
        Me._clientIn.Bytes.AddRange(byteData)
        Me.hexClientIn.Refresh()
        Me.hexClientIn.VScrollBarVisible = False
        Me.hexClientIn.VScrollBarVisible = True
        Me.hexClientIn.SelectionStart = Me.hexClientIn.ByteProvider.Length
        Me.hexClientIn.ScrollByteIntoView(Me.hexClientIn.SelectionStart - 1)
        Me.clientBytes += byteData.Length
        Me._ClientBytesRecvCount += byteData.Length : Me._ClientPacketsRecvCount += 1
        Me.lblClient.Text = "Client: Recv " & Me.clientBytes.ToString & " byte(s)"
        Me.clientUpdate = Now
        Return CType(Array.CreateInstance(GetType(Byte), 0), Byte())
    End Function

    ''' <summary>
    ''' Receives from the server's accepted client; ServerNewClientCallback starts it. Like the
    ''' other receive callbacks, it marshals itself onto the UI thread before appending to the
    ''' server In buffer and updating the server counters.
    ''' </summary>
    Public Function TcpServerDataRecvByteCallback(ByVal byteData As Byte()) As Byte()
        If Me.InvokeRequired Then
            Return CType(Me.Invoke(New clsTcpClient.TcpClientDataRecvByteFunc(AddressOf Me.TcpServerDataRecvByteCallback), New Object() {byteData}), Byte())
        End If
        Me._serverIn.Bytes.AddRange(byteData)
        Me.hexServerIn.Refresh()
        Me.hexServerIn.VScrollBarVisible = False
        Me.hexServerIn.VScrollBarVisible = True
        Me.hexServerIn.SelectionStart = Me.hexServerIn.ByteProvider.Length
        Me.hexServerIn.ScrollByteIntoView(Me.hexServerIn.SelectionStart - 1)
        Me.serverBytes += byteData.Length
        Me._ServerBytesRecvCount += byteData.Length : Me._ServerPacketsRecvCount += 1
        Me.lblServer.Text = "Server: Recv " & Me.serverBytes.ToString & " byte(s)"
        Me.serverUpdate = Now
        Return CType(Array.CreateInstance(GetType(Byte), 0), Byte())
    End Function

    ''' <summary>
    ''' Called by the TCP server for each accepted connection. On the UI thread it makes the new
    ''' client the one that server sends go to and starts its receive loop into the server In
    ''' buffer.
    ''' </summary>
    Public Sub ServerNewClientCallback(ByVal newClient As clsTcpClient)
        If Me.InvokeRequired Then
            Me.Invoke(New clsTcpServer.TcpServerNewClientSub(AddressOf Me.ServerNewClientCallback), New Object() {newClient})
        Else
            Me._tcpServerClient = newClient
            ' The receive loop is started only after the field is set, so that Send and the
            ' disconnect handler see this client.
            Me._tcpServerClient.StartListen(AddressOf Me.TcpServerDataRecvByteCallback)
            Me.serverText = "Server: Connection from " & newClient.ToString
            ' The peer's ToString text is what Connection Details shows as the server peer.
            Me._ServerDisplayText = newClient.ToString
            Me.lblServer.Text = Me.serverText
            Me.serverUpdate = Now
        End If
    End Sub

    ''' <summary>
    ''' Called when the TCP client's connection ends. On the UI thread it shows whom it was
    ''' disconnected from, disposes the client and returns the UI to the idle state.
    ''' </summary>
    Public Sub ClientDisconnectCallback(ByVal thisClient As clsTcpClient)
        If Me.InvokeRequired Then
            Me.Invoke(New clsTcpClient.TcpClientDisconnectSub(AddressOf Me.ClientDisconnectCallback), New Object() {thisClient})
        Else
            ' The steady text becomes "Client: Ready", so the timer later replaces the
            ' "Disconnected from" message with it.
            Me.clientText = "Client: Ready"
            Me.lblClient.Text = "Client: Disconnected from " & thisClient.ToString
            Me.clientUpdate = Now
            ' The field is cleared before the button handler runs. That handler's Else branch then
            ' skips its own label reset, so the disconnect message stays until the timer reverts
            ' it.
            Me._tcpClient.Dispose()
            Me._tcpClient = Nothing
            ' Tag True means the UI still shows Disconnect, so a click is simulated to re-enable
            ' the inputs and restore Connect.
            If CBool(Me.btnClientCmd.Tag) Then
                Me.btnClientCmd_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called when a client of the TCP server disconnects. The steady text is picked from how many
    ''' clients the server still holds; for example, 0 gives "Listening on port 9000" and 2 gives "2
    ''' connected client(s)".
    ''' </summary>
    Public Sub ServerClientDisconnectCallback(ByVal thisClient As clsTcpClient)
        If Me.InvokeRequired Then
            Me.Invoke(New clsTcpClient.TcpClientDisconnectSub(AddressOf Me.ServerClientDisconnectCallback), New Object() {thisClient})
        Else
            If Me._tcpServer.Clients.Count = 0 Then
                Me.serverText = "Server: Listening on port " & Val(Me.txtServerPort.Text)
            Else
                Me.serverText = "Server: " & Me._tcpServer.Clients.Count.ToString & " connected client(s)"
            End If
            Me.lblServer.Text = "Server: Disconnect from " & thisClient.ToString
            Me.serverUpdate = Now
            ' A client that left before it was taken in never became the server's client.
            If Me._tcpServerClient IsNot Nothing Then Me._tcpServerClient.Dispose()
            Me._tcpServerClient = Nothing
            ' The cleared display text leaves Connection Details with no server peer.
            Me._ServerDisplayText = ""
        End If
    End Sub

    ''' <summary>
    ''' Shows the selection dialog modally on the UI thread, then calls Resume on the selection
    ''' object. That call lets code blocked in its Wait go on and read the choice.
    ''' </summary>
    Public Sub RequestUserSelection(ByVal objUserSelection As clsUserSelection, Optional ByVal caption As String = Nothing)
        If Me.InvokeRequired Then
            Me.Invoke(New clsUserSelection.RequestUserSelectionFunc(AddressOf Me.RequestUserSelection), New Object() {objUserSelection, caption})
        Else
            Dim frmSel As New frmUserSelection(objUserSelection, caption)
            frmSel.ShowDialog(Me)
            frmSel = Nothing
            ' Resume comes after the dialog closes, so the waiting code sees the final retIndex.
            objUserSelection.Resume()
        End If
    End Sub

    ''' <summary>
    ''' Turns a host name into one IPv4 or IPv6 address. If DNS returns a single address it is used
    ''' directly; with several, the user is asked to pick one. If the name cannot be resolved,
    ''' Dns.GetHostEntry throws to the caller's Catch.
    ''' </summary>
    Public Function ChooseIPEntry(ByVal host As String) As IPAddress
        Dim ipAddr As IPAddress = Nothing
        Dim ipEntry As IPHostEntry = Dns.GetHostEntry(host)
        ' With more than one address, a one-column list of them is built and shown through
        ' RequestUserSelection, and this method blocks in Wait until a choice is made.
        If ipEntry.AddressList.Length > 1 Then
            Dim userSel As New clsUserSelection
            userSel.AllowCancel = True
            userSel.AddColumn("IP Address")
            For Each ipItem As IPAddress In ipEntry.AddressList
                userSel.AddRow(New String() {ipItem.ToString})
            Next
            userSel.Show(AddressOf Me.RequestUserSelection, "Choose IP Address of Hostname")
            userSel.Wait()
            ' A negative retIndex means the user cancelled. The result is then Nothing, which the
            ' connect handlers treat as giving up.
            If userSel.retIndex >= 0 Then
                ipAddr = ipEntry.AddressList(userSel.retIndex)
            End If
        Else
            ' With exactly one address it is taken without asking.
            ipAddr = ipEntry.AddressList(0)
        End If
        Return ipAddr
    End Function

    ''' <summary>
    ''' Enables each toolbar button to match srcHex, which must already be set. Each Can check is
    ''' wrapped so that an exception disables only its own button.
    ''' </summary>
    Private Sub PrepareToolbar()
        Try
            Me.btnCut.Enabled = Me.srcHex.CanCut
        Catch
            Me.btnCut.Enabled = False
        End Try
        Try
            Me.btnCopy.Enabled = Me.srcHex.CanCopy
        Catch
            Me.btnCopy.Enabled = False
        End Try
        Try
            Me.btnPaste.Enabled = Me.srcHex.CanPaste
        Catch
            Me.btnPaste.Enabled = False
        End Try
        ' Delete needs a selection, while Select All and Find need at least one byte in the box.
        Me.btnDelete.Enabled = Me.srcHex.SelectionLength > 0
        Me.btnSelectAll.Enabled = Me.srcHex.ByteProvider.Length > 0
        Me.btnFind.Enabled = Me.srcHex.ByteProvider.Length > 0
    End Sub

    ''' <summary>
    ''' The bytes of a file, or Nothing once the reason it cannot be read has been shown.
    ''' </summary>
    Private Function _readFile(ByVal fileName As String) As Byte()
        Try
            Return File.ReadAllBytes(fileName)
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows or clears the wait cursor, both on the form's Cursor and through UseWaitCursor, so a
    ''' long Find shows a busy pointer.
    ''' </summary>
    Private Sub _showWaitCursor(ByVal bShow As Boolean)
        If bShow Then
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If
    End Sub
#End Region

#Region " Events "
    ''' <summary>
    ''' Creates the four byte buffers and binds each to its hex box before any callback can append
    ''' to them.
    ''' </summary>
    Private Sub frmIPSpy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All four providers start from the same empty array, so each starts with zero bytes.
        Dim src As Byte() = {}
        _clientIn = New Be.Windows.Forms.DynamicByteProvider(src)
        Me.hexClientIn.ByteProvider = _clientIn
        _clientOut = New Be.Windows.Forms.DynamicByteProvider(src)
        Me.hexClientOut.ByteProvider = _clientOut
        _serverIn = New Be.Windows.Forms.DynamicByteProvider(src)
        Me.hexServerIn.ByteProvider = _serverIn
        _serverOut = New Be.Windows.Forms.DynamicByteProvider(src)
        Me.hexServerOut.ByteProvider = _serverOut
        ' The Tags start False, meaning neither side is active. Both command handlers test and
        ' flip these flags.
        Me.btnClientCmd.Tag = False : Me.btnServerCmd.Tag = False
    End Sub

    ''' <summary>
    ''' Widens all four hex boxes as the form grows. The guard skips resizes that happen before a
    ''' minimum size is set.
    ''' </summary>
    Private Sub frmIPSpy_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If (Me.MinimumSize.Width > 0) Then
            ' One extra byte per line is added for each 36 pixels beyond the minimum width. For
            ' example, with a minimum of 600 and a width of 780, 180/36 = 5 gives 13. CInt rounds
            ' halves to even, so 90/36 = 2.5 gives 10.
            Dim iBytesPerLine As Integer = BytesPerLine + CInt(((Me.Size.Width - Me.MinimumSize.Width) / 36))
            Me.hexClientOut.BytesPerLine = iBytesPerLine
            Me.hexClientIn.BytesPerLine = iBytesPerLine
            Me.hexServerIn.BytesPerLine = iBytesPerLine
            Me.hexServerOut.BytesPerLine = iBytesPerLine
        End If
    End Sub

    ''' <summary>
    ''' Toggles the client between connected and idle for the selected protocol, with the button's
    ''' Tag as the state flag. It is also called with Nothing arguments to force the idle state.
    ''' </summary>
    Private Sub btnClientCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClientCmd.Click
        If Me.radTCPIP.Checked Then ' TCP/IP
            ' Going active first locks the host, port and protocol inputs and empties the client
            ' In buffer, so a failure below must undo all of that in the Catch.
            If Not Me.btnClientCmd.Tag Then
                Me.btnClientCmd.Tag = True
                Me.btnClientCmd.Text = "&Disconnect"
                Me.txtClientHost.Enabled = False : Me.txtClientPort.Enabled = False
                Me.radTCPIP.Enabled = False : Me.radUDP.Enabled = False
                Me._clientIn.Bytes.Clear()
                Me.hexClientIn.Refresh()
                Me.hexClientIn.VScrollBarVisible = False
                Me.hexClientIn.VScrollBarVisible = True
                Try
                    Dim ipAddr As IPAddress = Nothing
                    ' Val reads the leading number of the port text, so "8080x" gives 8080 and
                    ' non-numeric text gives 0, which is refused.
                    If (Me.txtClientHost.Text.Trim() <> "") And Val(Me.txtClientPort.Text) > 0 Then
                        ' A literal address is used as typed; anything else goes through DNS and
                        ' possibly the user's choice.
                        If Not IPAddress.TryParse(Me.txtClientHost.Text.Trim(), ipAddr) Then
                            ipAddr = Me.ChooseIPEntry(Me.txtClientHost.Text.Trim())
                        End If
                        If ipAddr IsNot Nothing Then
                            ' ClientDisconnectCallback is passed to the constructor so that a
                            ' dropped connection resets the UI.
                            Me._tcpClient = New clsTcpClient(ipAddr.ToString(), CInt(Val(Me.txtClientPort.Text)), AddressOf Me.ClientDisconnectCallback)
                            Me._tcpClient.StartListen(AddressOf Me.TcpClientDataRecvByteCallback)
                            Me.clientText = "Client: Connected to " & ipAddr.ToString & ":" & Val(Me.txtClientPort.Text)
                            Me._ClientDisplayText = ipAddr.ToString & ":" & Val(Me.txtClientPort.Text)
                            ' The traffic counters restart only once a connection is made, so a
                            ' failed attempt leaves the last session's numbers.
                            Me._ClientBytesRecvCount = 0 : Me._ClientBytesSentCount = 0 : Me._ClientPacketsRecvCount = 0 : Me._ClientPacketsSentCount = 0
                            Me.lblClient.Text = Me.clientText
                        Else
                            ' A cancelled choice leaves no client, so the button goes back to Connect.
                            Me.btnClientCmd_Click(Nothing, Nothing)
                        End If
                    Else
                        ' A missing host or port is raised as an exception so that the same Catch
                        ' both reports it and resets the UI.
                        Me.txtClientHost.Focus()
                        Throw New Exception("Please enter the host or port.")
                    End If
                Catch ex As Exception
                    ' The Catch restores the idle state the branch above left. Because Tag is
                    ' reset first, the radio buttons unlock only if the server side is idle too.
                    Me.lblClient.Text = "Client: Ready" : Me.clientText = ""
                    Me.txtClientPort.Enabled = True : Me.txtClientHost.Enabled = True
                    Me.btnClientCmd.Tag = False : Me.btnClientCmd.Text = "&Connect"
                    If Not Me.btnClientCmd.Tag And Not Me.btnServerCmd.Tag Then
                        Me.radTCPIP.Enabled = True : Me.radUDP.Enabled = True
                    End If
                    ' Disposes a client that was created before the failure, so nothing is left
                    ' listening.
                    If Not Me._tcpClient Is Nothing Then
                        Me._tcpClient.Dispose() : Me._tcpClient = Nothing
                    End If
                    MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                ' The label is reset only when a client exists. A reset called from
                ' ClientDisconnectCallback finds it already cleared and keeps the disconnect
                ' message.
                If Not Me._tcpClient Is Nothing Then
                    Me.lblClient.Text = "Client: Ready" : Me.clientText = ""
                End If
                Me.txtClientPort.Enabled = True : Me.txtClientHost.Enabled = True
                Me.btnClientCmd.Tag = False : Me.btnClientCmd.Text = "&Connect"
                If Not Me.btnClientCmd.Tag And Not Me.btnServerCmd.Tag Then
                    Me.radTCPIP.Enabled = True : Me.radUDP.Enabled = True
                End If
                If Not Me._tcpClient Is Nothing Then
                    Me._tcpClient.Dispose() : Me._tcpClient = Nothing
                End If
            End If
        ElseIf Me.radUDP.Checked Then ' UDP/IP
            ' The UDP branch follows the TCP one step by step, using _udpClient and the UDP
            ' receive callback. No disconnect callback is passed.
            If Not Me.btnClientCmd.Tag Then
                Me.btnClientCmd.Tag = True
                Me.btnClientCmd.Text = "&Disconnect"
                Me.txtClientHost.Enabled = False : Me.txtClientPort.Enabled = False
                Me.radTCPIP.Enabled = False : Me.radUDP.Enabled = False
                Me._clientIn.Bytes.Clear()
                Me.hexClientIn.Refresh()
                Me.hexClientIn.VScrollBarVisible = False
                Me.hexClientIn.VScrollBarVisible = True
                Try
                    Dim ipAddr As IPAddress = Nothing
                    If (Me.txtClientHost.Text.Trim() <> "") And Val(Me.txtClientPort.Text) > 0 Then
                        If Not IPAddress.TryParse(Me.txtClientHost.Text.Trim(), ipAddr) Then
                            ipAddr = Me.ChooseIPEntry(Me.txtClientHost.Text.Trim())
                        End If
                        If ipAddr IsNot Nothing Then
                            ' For UDP, "connected" only means the client object was created for
                            ' this address and port.
                            Me._udpClient = New clsUdpClient(ipAddr.ToString(), CInt(Val(Me.txtClientPort.Text)))
                            Me._udpClient.StartListen(AddressOf Me.UdpClientDataRecvByteCallback)
                            Me.clientText = "Client: Connected to " & ipAddr.ToString & ":" & Val(Me.txtClientPort.Text)
                            Me._ClientDisplayText = ipAddr.ToString & ":" & Val(Me.txtClientPort.Text)
                            Me._ClientBytesRecvCount = 0 : Me._ClientBytesSentCount = 0 : Me._ClientPacketsRecvCount = 0 : Me._ClientPacketsSentCount = 0
                            Me.lblClient.Text = Me.clientText
                        Else
                            ' A cancelled choice leaves no client, so the button goes back to Connect.
                            Me.btnClientCmd_Click(Nothing, Nothing)
                        End If
                    Else
                        Me.txtClientHost.Focus()
                        Throw New Exception("Please enter the host or port.")
                    End If
                Catch ex As Exception
                    Me.lblClient.Text = "Client: Ready" : Me.clientText = ""
                    Me.txtClientPort.Enabled = True : Me.txtClientHost.Enabled = True
                    Me.btnClientCmd.Tag = False : Me.btnClientCmd.Text = "&Connect"
                    If Not Me.btnClientCmd.Tag And Not Me.btnServerCmd.Tag Then
                        Me.radTCPIP.Enabled = True : Me.radUDP.Enabled = True
                    End If
                    If Not Me._udpClient Is Nothing Then
                        Me._udpClient.Dispose() : Me._udpClient = Nothing
                    End If
                    MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                If Not Me._udpClient Is Nothing Then
                    Me.lblClient.Text = "Client: Ready" : Me.clientText = ""
                End If
                Me.txtClientPort.Enabled = True : Me.txtClientHost.Enabled = True
                Me.btnClientCmd.Tag = False : Me.btnClientCmd.Text = "&Connect"
                If Not Me.btnClientCmd.Tag And Not Me.btnServerCmd.Tag Then
                    Me.radTCPIP.Enabled = True : Me.radUDP.Enabled = True
                End If
                If Not Me._udpClient Is Nothing Then
                    Me._udpClient.Dispose() : Me._udpClient = Nothing
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the whole client Out buffer once through the socket of the selected protocol. Each
    ''' click counts as one packet.
    ''' </summary>
    Private Sub btnClientSendData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClientSendData.Click
        If Me.radTCPIP.Checked Then
            ' TCP/IP
            If Not Me._tcpClient Is Nothing Then
                Try
                    ' The bytes are read from the Out buffer at click time, so edits made in the
                    ' box up to that moment are included.
                    Dim bBytes As Byte() = Me._clientOut.Bytes.GetBytes
                    Me._tcpClient.Send(bBytes)
                    Me.lblClient.Text = "Client: Sent " & bBytes.Length.ToString & " byte(s)"
                    ' Counters are updated only after Send returns. A send that throws counts
                    ' nothing and shows its message.
                    Me._ClientBytesSentCount += bBytes.Length : Me._ClientPacketsSentCount += 1
                    Me.clientUpdate = Now
                Catch ex As Exception
                    MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                MessageBox.Show("Not connected.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        ElseIf Me.radUDP.Checked Then
            ' UDP/IP
            If Not Me._udpClient Is Nothing Then
                Try
                    Dim bBytes As Byte() = Me._clientOut.Bytes.GetBytes
                    Me._udpClient.Send(bBytes)
                    Me.lblClient.Text = "Client: Sent " & bBytes.Length.ToString & " byte(s)"
                    Me._ClientBytesSentCount += bBytes.Length : Me._ClientPacketsSentCount += 1
                    Me.clientUpdate = Now
                Catch ex As Exception
                    MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                MessageBox.Show("Not connected.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the server side between listening and idle, mirroring btnClientCmd_Click. Its idle
    ''' button text is Listen, and only a port is required.
    ''' </summary>
    Private Sub btnServerCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServerCmd.Click
        If Me.radTCPIP.Checked Then ' TCP/IP
            If Not Me.btnServerCmd.Tag Then
                Me.btnServerCmd.Tag = True
                Me.btnServerCmd.Text = "&Disconnect"
                Me.txtServerHost.Enabled = False : Me.txtServerPort.Enabled = False
                Me.radTCPIP.Enabled = False : Me.radUDP.Enabled = False
                Me._serverIn.Bytes.Clear()
                Me.hexServerIn.Refresh()
                Me.hexServerIn.VScrollBarVisible = False
                Me.hexServerIn.VScrollBarVisible = True
                Try
                    If (Val(Me.txtServerPort.Text) > 0) Then
                        ' A blank host passes Nothing to the server constructor instead of an
                        ' empty string.
                        If Me.txtServerHost.Text.Trim() <> "" Then
                            Me._tcpServer = New clsTcpServer(Me.txtServerHost.Text.Trim(), CInt(Val(Me.txtServerPort.Text)), DefaultMaxClients, AddressOf Me.ServerClientDisconnectCallback)
                        Else
                            Me._tcpServer = New clsTcpServer(Nothing, CInt(Val(Me.txtServerPort.Text)), DefaultMaxClients, AddressOf Me.ServerClientDisconnectCallback)
                        End If
                        ' Any previously accepted client is dropped before listening starts, so no
                        ' send can reach a leftover peer.
                        Me._tcpServerClient = Nothing
                        ' ServerNewClientCallback is registered here, and each accepted connection
                        ' then flows through it.
                        Me._tcpServer.StartListener(AddressOf Me.ServerNewClientCallback)
                        Me.serverText = "Server: Listening on port " & Val(Me.txtServerPort.Text)
                        Me.lblServer.Text = Me.serverText
                        ' Clearing the peer text and zeroing the counters starts a fresh session
                        ' for Connection Details.
                        Me._ServerDisplayText = ""
                        Me._ServerBytesRecvCount = 0 : Me._ServerBytesSentCount = 0 : Me._ServerPacketsRecvCount = 0 : Me._ServerPacketsSentCount = 0
                    Else
                        Me.txtServerPort.Focus()
                        Throw New Exception("Please enter the port.")
                    End If
                Catch ex As Exception
                    Me.lblServer.Text = "Server: Ready" : Me.serverText = ""
                    Me.txtServerPort.Enabled = True : Me.txtServerHost.Enabled = True
                    Me.btnServerCmd.Tag = False : Me.btnServerCmd.Text = "&Listen"
                    If Not Me.btnClientCmd.Tag And Not Me.btnServerCmd.Tag Then
                        Me.radTCPIP.Enabled = True : Me.radUDP.Enabled = True
                    End If
                    If Not Me._tcpServer Is Nothing Then
                        Me._tcpServer.Dispose() : Me._tcpServer = Nothing
                    End If
                    MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                ' Stopping the server disposes only _tcpServer, and _tcpServerClient is left as it
                ' is.
                Me.lblServer.Text = "Server: Ready" : Me.serverText = ""
                Me.txtServerPort.Enabled = True : Me.txtServerHost.Enabled = True
                Me.btnServerCmd.Tag = False : Me.btnServerCmd.Text = "&Listen"
                If Not Me.btnClientCmd.Tag And Not Me.btnServerCmd.Tag Then
                    Me.radTCPIP.Enabled = True : Me.radUDP.Enabled = True
                End If
                If Not Me._tcpServer Is Nothing Then
                    Me._tcpServer.Dispose() : Me._tcpServer = Nothing
                End If
            End If
        ElseIf Me.radUDP.Checked Then ' UDP/IP
            ' The UDP branch binds a clsUdpServer and starts its receive loop into the server In
            ' buffer, with the same failure cleanup as TCP.
            If Not Me.btnServerCmd.Tag Then
                Me.btnServerCmd.Tag = True
                Me.btnServerCmd.Text = "&Disconnect"
                Me.txtServerHost.Enabled = False : Me.txtServerPort.Enabled = False
                Me.radTCPIP.Enabled = False : Me.radUDP.Enabled = False
                Me._serverIn.Bytes.Clear()
                Me.hexServerIn.Refresh()
                Me.hexServerIn.VScrollBarVisible = False
                Me.hexServerIn.VScrollBarVisible = True
                Try
                    If (Val(Me.txtServerPort.Text) > 0) Then
                        If Me.txtServerHost.Text.Trim() <> "" Then
                            ' The UDP server likewise takes Nothing for a blank host.
                            Me._udpServer = New clsUdpServer(Me.txtServerHost.Text.Trim(), CInt(Val(Me.txtServerPort.Text)))
                        Else
                            Me._udpServer = New clsUdpServer(Nothing, CInt(Val(Me.txtServerPort.Text)))
                        End If
                        Me._udpServer.StartListen(AddressOf Me.UdpServerDataRecvByteCallback)
                        Me.serverText = "Server: Binded to port " & Val(Me.txtServerPort.Text)
                        Me.lblServer.Text = Me.serverText
                        Me._ServerDisplayText = ""
                        Me._ServerBytesRecvCount = 0 : Me._ServerBytesSentCount = 0 : Me._ServerPacketsRecvCount = 0 : Me._ServerPacketsSentCount = 0
                    Else
                        Me.txtServerPort.Focus()
                        Throw New Exception("Please enter the port.")
                    End If
                Catch ex As Exception
                    Me.lblServer.Text = "Server: Ready" : Me.serverText = ""
                    Me.txtServerPort.Enabled = True : Me.txtServerHost.Enabled = True
                    Me.btnServerCmd.Tag = False : Me.btnServerCmd.Text = "&Listen"
                    If Not Me.btnClientCmd.Tag And Not Me.btnServerCmd.Tag Then
                        Me.radTCPIP.Enabled = True : Me.radUDP.Enabled = True
                    End If
                    If Not Me._udpServer Is Nothing Then
                        Me._udpServer.Dispose() : Me._udpServer = Nothing
                    End If
                    MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                Me.lblServer.Text = "Server: Ready" : Me.serverText = ""
                Me.txtServerPort.Enabled = True : Me.txtServerHost.Enabled = True
                Me.btnServerCmd.Tag = False : Me.btnServerCmd.Text = "&Listen"
                If Not Me.btnClientCmd.Tag And Not Me.btnServerCmd.Tag Then
                    Me.radTCPIP.Enabled = True : Me.radUDP.Enabled = True
                End If
                If Not Me._udpServer Is Nothing Then
                    Me._udpServer.Dispose() : Me._udpServer = Nothing
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the server Out buffer in full. For TCP it goes to the single stored accepted client
    ''' and needs both a listening server and that client; for UDP it goes through _udpServer.
    ''' </summary>
    Private Sub btnServerSendData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServerSendData.Click
        If Me.radTCPIP.Checked Then
            ' TCP/IP
            If Not Me._tcpServer Is Nothing Then
                ' A listening server with nobody accepted yet gets its own warning.
                If Not Me._tcpServerClient Is Nothing Then
                    Try
                        Dim bBytes As Byte() = Me._serverOut.Bytes.GetBytes
                        Me._tcpServerClient.Send(bBytes)
                        Me.lblServer.Text = "Server: Sent " & bBytes.Length.ToString & " byte(s)"
                        Me._ServerBytesSentCount += bBytes.Length : Me._ServerPacketsSentCount += 1
                        Me.serverUpdate = Now
                    Catch ex As Exception
                        MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Else
                    MessageBox.Show("No client connected.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("Not connected.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        ElseIf Me.radUDP.Checked Then
            ' UDP/IP
            If Not Me._udpServer Is Nothing Then
                Try
                    Dim bBytes As Byte() = Me._serverOut.Bytes.GetBytes
                    Me._udpServer.Send(bBytes)
                    Me.lblServer.Text = "Server: Sent " & bBytes.Length.ToString & " byte(s)"
                    Me._ServerBytesSentCount += bBytes.Length : Me._ServerPacketsSentCount += 1
                    Me.serverUpdate = Now
                Catch ex As Exception
                    MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                MessageBox.Show("Not connected.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each tick, a side whose label shows a transient message gets its steady text back once
    ''' enough time has passed. At that point its running receive tally restarts.
    ''' </summary>
    Private Sub timerUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerUpdate.Tick
        ' Empty steady text means the side is idle, so whatever the label shows is left alone.
        If Me.clientText <> "" AndAlso Me.clientText <> Me.lblClient.Text Then
            ' The Seconds part of the time since the last message is compared with UpdateExpires.
            ' For example, after 7 seconds, 7 > 5 and the label reverts.
            If Now.Subtract(Me.clientUpdate).Seconds > UpdateExpires Then
                Me.lblClient.Text = Me.clientText
                ' Zeroing here means the next receive starts a new "Recv n byte(s)" count.
                Me.clientBytes = 0
            End If
        End If
        If Me.serverText <> "" AndAlso Me.serverText <> Me.lblServer.Text Then
            If Now.Subtract(Me.serverUpdate).Seconds > UpdateExpires Then
                Me.lblServer.Text = Me.serverText
                Me.serverBytes = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the client Out buffer with a chosen file's bytes and scrolls to its end.
    ''' </summary>
    Private Sub btnClientLoadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClientLoadFile.Click
        Try
            ' The outer Try silently ignores any exception from the dialog or the buffer update.
            If Me.fileOpen.ShowDialog() = DialogResult.OK AndAlso Me.fileOpen.FileName <> "" Then
                ' The file is read before the buffer is cleared, so one that fails to read leaves
                ' the buffer as it was; the read error is shown.
                Dim bytes As Byte() = Me._readFile(Me.fileOpen.FileName)
                If bytes Is Nothing Then Return
                Me._clientOut.Bytes.Clear()
                Me._clientOut.Bytes.AddRange(bytes)
                Me.hexClientOut.Refresh()
                Me.hexClientOut.VScrollBarVisible = False
                Me.hexClientOut.VScrollBarVisible = True
                Me.hexClientOut.SelectionStart = Me.hexClientOut.ByteProvider.Length
                Me.hexClientOut.ScrollByteIntoView(Me.hexClientOut.SelectionStart - 1)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes the client Out buffer as it stands to the chosen file. A write error is shown, while
    ''' other errors are ignored by the outer Try.
    ''' </summary>
    Private Sub btnClientSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClientSaveFile.Click
        Try
            If Me.fileSave.ShowDialog() = DialogResult.OK AndAlso Me.fileSave.FileName <> "" Then
                Try
                    File.WriteAllBytes(Me.fileSave.FileName, Me._clientOut.Bytes.GetBytes)
                Catch ex As Exception
                    MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same as the client load, but for the server Out buffer; a file that fails to read leaves the
    ''' buffer untouched.
    ''' </summary>
    Private Sub btnServerLoadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServerLoadFile.Click
        Try
            If Me.fileOpen.ShowDialog() = DialogResult.OK AndAlso Me.fileOpen.FileName <> "" Then
                Dim bytes As Byte() = Me._readFile(Me.fileOpen.FileName)
                If bytes Is Nothing Then Return
                Me._serverOut.Bytes.Clear()
                Me._serverOut.Bytes.AddRange(bytes)
                Me.hexServerOut.Refresh()
                Me.hexServerOut.VScrollBarVisible = False
                Me.hexServerOut.VScrollBarVisible = True
                Me.hexServerOut.SelectionStart = Me.hexServerOut.ByteProvider.Length
                Me.hexServerOut.ScrollByteIntoView(Me.hexServerOut.SelectionStart - 1)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same as the client save, but it writes the server Out buffer.
    ''' </summary>
    Private Sub btnServerSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServerSaveFile.Click
        Try
            If Me.fileSave.ShowDialog() = DialogResult.OK AndAlso Me.fileSave.FileName <> "" Then
                Try
                    File.WriteAllBytes(Me.fileSave.FileName, Me._serverOut.Bytes.GetBytes)
                Catch ex As Exception
                    MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar is placed over a hex box of the previous tab, so it is hidden whenever another
    ''' tab is chosen.
    ''' </summary>
    Private Sub tabIPSpy_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabIPSpy.Selected
        Me.pnlCmd.Visible = False
    End Sub
#End Region

#Region " HexBox Events "
    ''' <summary>
    ''' Focusing a box makes it the target of toolbar and keyboard edits, even if the mouse is
    ''' elsewhere.
    ''' </summary>
    Private Sub hexClientOut_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hexClientOut.GotFocus
        Me.srcHex = Me.hexClientOut
    End Sub

    ''' <summary>
    ''' Sends Ctrl+X, Ctrl+C and Ctrl+V to the toolbar handlers, which act on srcHex and refresh the
    ''' toolbar. Marking the event handled keeps the box from acting on the key itself as well.
    ''' </summary>
    Private Sub hexClientOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hexClientOut.KeyDown
        If (e.Control And e.KeyCode = Keys.X) Then
            Me.btnCut_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf (e.Control And e.KeyCode = Keys.C) Then
            Me.btnCopy_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf (e.Control And e.KeyCode = Keys.V) Then
            Me.btnPaste_Click(Nothing, Nothing)
            e.Handled = True
        End If
    End Sub

    Private Sub hexClientOut_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hexClientOut.KeyUp
        ' F3 passes Nothing as the event args, which tells btnFind_Click to repeat the last search
        ' without asking.
        If e.KeyCode = Keys.F3 Then Me.btnFind_Click(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Hovering over a box makes it the target, moves the toolbar over its corner, enables the
    ''' buttons for its state and shows the toolbar.
    ''' </summary>
    Private Sub hexClientOut_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexClientOut.MouseEnter
        Me.srcHex = Me.hexClientOut
        Me.pnlCmd.Location = Me.LocationToClient(Me.srcHex)
        Me.PrepareToolbar()
        Me.pnlCmd.Visible = True
    End Sub

    Private Sub hexClientOut_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexClientOut.MouseLeave
        ' The toolbar bounds are turned into screen coordinates to match MousePosition. Leaving
        ' the box onto the toolbar itself keeps the toolbar visible.
        Dim rect As Rectangle = Me.RectangleToScreen(New Rectangle(Me.pnlCmd.Left, Me.pnlCmd.Top, Me.pnlCmd.Width, Me.pnlCmd.Height))
        If Not rect.Contains(MousePosition) Then
            Me.pnlCmd.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' hexClientIn is wired the same way as hexClientOut: focus and hover make it the edit target.
    ''' </summary>
    Private Sub hexClientIn_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hexClientIn.GotFocus
        Me.srcHex = Me.hexClientIn
    End Sub

    ''' <summary>
    ''' The same Ctrl+X, Ctrl+C and Ctrl+V routing applies to the client In box.
    ''' </summary>
    Private Sub hexClientIn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hexClientIn.KeyDown
        If (e.Control And e.KeyCode = Keys.X) Then
            Me.btnCut_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf (e.Control And e.KeyCode = Keys.C) Then
            Me.btnCopy_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf (e.Control And e.KeyCode = Keys.V) Then
            Me.btnPaste_Click(Nothing, Nothing)
            e.Handled = True
        End If
    End Sub

    Private Sub hexClientIn_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hexClientIn.KeyUp
        If e.KeyCode = Keys.F3 Then Me.btnFind_Click(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Hovering over the client In box moves the toolbar there and shows it.
    ''' </summary>
    Private Sub hexClientIn_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexClientIn.MouseEnter
        Me.srcHex = Me.hexClientIn
        Me.pnlCmd.Location = Me.LocationToClient(Me.srcHex)
        Me.PrepareToolbar()
        Me.pnlCmd.Visible = True
    End Sub

    ''' <summary>
    ''' The toolbar hides unless the pointer moved onto it.
    ''' </summary>
    Private Sub hexClientIn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexClientIn.MouseLeave
        Dim rect As Rectangle = Me.RectangleToScreen(New Rectangle(Me.pnlCmd.Left, Me.pnlCmd.Top, Me.pnlCmd.Width, Me.pnlCmd.Height))
        If Not rect.Contains(MousePosition) Then
            Me.pnlCmd.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' hexServerIn follows the same focus, key and hover wiring.
    ''' </summary>
    Private Sub hexServerIn_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hexServerIn.GotFocus
        Me.srcHex = Me.hexServerIn
    End Sub

    ''' <summary>
    ''' The same clipboard key routing applies to the server In box.
    ''' </summary>
    Private Sub hexServerIn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hexServerIn.KeyDown
        If (e.Control And e.KeyCode = Keys.X) Then
            Me.btnCut_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf (e.Control And e.KeyCode = Keys.C) Then
            Me.btnCopy_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf (e.Control And e.KeyCode = Keys.V) Then
            Me.btnPaste_Click(Nothing, Nothing)
            e.Handled = True
        End If
    End Sub

    Private Sub hexServerIn_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hexServerIn.KeyUp
        If e.KeyCode = Keys.F3 Then Me.btnFind_Click(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Hovering moves the toolbar to the server In box.
    ''' </summary>
    Private Sub hexServerIn_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexServerIn.MouseEnter
        Me.srcHex = Me.hexServerIn
        Me.pnlCmd.Location = Me.LocationToClient(Me.srcHex)
        Me.PrepareToolbar()
        Me.pnlCmd.Visible = True
    End Sub

    ''' <summary>
    ''' The toolbar is hidden on leaving, unless the pointer is over it.
    ''' </summary>
    Private Sub hexServerIn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexServerIn.MouseLeave
        Dim rect As Rectangle = Me.RectangleToScreen(New Rectangle(Me.pnlCmd.Left, Me.pnlCmd.Top, Me.pnlCmd.Width, Me.pnlCmd.Height))
        If Not rect.Contains(MousePosition) Then
            Me.pnlCmd.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' hexServerOut is the last of the four boxes wired this way.
    ''' </summary>
    Private Sub hexServerOut_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hexServerOut.GotFocus
        Me.srcHex = Me.hexServerOut
    End Sub

    ''' <summary>
    ''' The same clipboard key routing applies to the server Out box.
    ''' </summary>
    Private Sub hexServerOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hexServerOut.KeyDown
        If (e.Control And e.KeyCode = Keys.X) Then
            Me.btnCut_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf (e.Control And e.KeyCode = Keys.C) Then
            Me.btnCopy_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf (e.Control And e.KeyCode = Keys.V) Then
            Me.btnPaste_Click(Nothing, Nothing)
            e.Handled = True
        End If
    End Sub

    Private Sub hexServerOut_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hexServerOut.KeyUp
        If e.KeyCode = Keys.F3 Then Me.btnFind_Click(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Hovering moves the toolbar to the server Out box.
    ''' </summary>
    Private Sub hexServerOut_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexServerOut.MouseEnter
        Me.srcHex = Me.hexServerOut
        Me.pnlCmd.Location = Me.LocationToClient(Me.srcHex)
        Me.PrepareToolbar()
        Me.pnlCmd.Visible = True
    End Sub

    ''' <summary>
    ''' The toolbar is hidden on leaving, unless the pointer is over it.
    ''' </summary>
    Private Sub hexServerOut_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexServerOut.MouseLeave
        Dim rect As Rectangle = Me.RectangleToScreen(New Rectangle(Me.pnlCmd.Left, Me.pnlCmd.Top, Me.pnlCmd.Width, Me.pnlCmd.Height))
        If Not rect.Contains(MousePosition) Then
            Me.pnlCmd.Visible = False
        End If
    End Sub
#End Region

#Region " Toolbar Events "
    ''' <summary>
    ''' Button states are rechecked on entry, since the selection may have changed since the toolbar
    ''' was shown.
    ''' </summary>
    Private Sub toolEdit_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolEdit.MouseEnter
        Me.PrepareToolbar()
    End Sub

    ''' <summary>
    ''' Leaving the toolbar hides it unless the pointer went back over the target box. The box's
    ''' parent converts its bounds to screen coordinates.
    ''' </summary>
    Private Sub toolEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolEdit.MouseLeave
        Dim rect As Rectangle = Me.srcHex.Parent.RectangleToScreen(New Rectangle(Me.srcHex.Left, Me.srcHex.Top, Me.srcHex.Width, Me.srcHex.Height))
        If Not rect.Contains(MousePosition) Then
            Me.pnlCmd.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Cuts the selection of srcHex to the clipboard. If a selection still remains after Cut, those
    ''' bytes are also deleted from the box's buffer and the selection is cleared.
    ''' </summary>
    Private Sub btnCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCut.Click
        If Not Me.srcHex Is Nothing Then
            Dim bCut As Boolean = False
            Try
                If Me.srcHex.CanCut Then
                    Me.srcHex.Cut()
                    bCut = True
                End If
            Catch : End Try
            ' Deletion runs only when Cut itself ran and a selection is still present. Errors from
            ' either step are ignored, and the toolbar is refreshed in every case.
            If bCut And Me.srcHex.SelectionLength > 0 Then
                Try
                    Me.srcHex.ByteProvider.DeleteBytes(Me.srcHex.SelectionStart, Me.srcHex.SelectionLength)
                Catch : End Try
                Me.srcHex.SelectionLength = 0
                Me.srcHex.Refresh()
            End If
            Me.PrepareToolbar()
        End If
    End Sub

    ''' <summary>
    ''' Copies the selection when the box allows it, ignores any error, and then updates the
    ''' buttons, which may enable Paste.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        If Not Me.srcHex Is Nothing Then
            Try
                If Me.srcHex.CanCopy Then
                    Me.srcHex.Copy()
                End If
            Catch : End Try
            Me.PrepareToolbar()
        End If
    End Sub

    ''' <summary>
    ''' Pastes into srcHex when allowed. Errors are swallowed, and the buttons are refreshed
    ''' afterwards.
    ''' </summary>
    Private Sub btnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaste.Click
        If Not Me.srcHex Is Nothing Then
            Try
                If Me.srcHex.CanPaste Then
                    Me.srcHex.Paste()
                End If
            Catch : End Try
            Me.PrepareToolbar()
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected range from the buffer. Any error is ignored, and the selection is still
    ''' cleared and the box repainted.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If Not Me.srcHex Is Nothing Then
            Try
                Me.srcHex.ByteProvider.DeleteBytes(Me.srcHex.SelectionStart, Me.srcHex.SelectionLength)
            Catch : End Try
            Me.srcHex.SelectionLength = 0
            Me.srcHex.Refresh()
            Me.PrepareToolbar()
        End If
    End Sub

    ''' <summary>
    ''' Selects from byte 0 through the buffer's length, which enables Delete, Cut and Copy when the
    ''' buttons are refreshed.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        If Not Me.srcHex Is Nothing Then
            Try
                Me.srcHex.SelectionStart = 0
                Me.srcHex.SelectionLength = Me.srcHex.ByteProvider.Length
            Catch : End Try
            Me.PrepareToolbar()
        End If
    End Sub

    ''' <summary>
    ''' Searches srcHex for the ASCII bytes of a text. A call with Nothing as e, as from F3, reuses
    ''' the last text without asking, while a button click always shows the input box prefilled with
    ''' it.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        If Me.srcHex Is Nothing Then Exit Sub
        ' The Static variable keeps the last search text between calls; an empty value makes the
        ' next F3 prompt.
        Static _find As String = ""
        Dim find As String = ""
        If (e Is Nothing) And _find <> "" Then
            find = _find
        Else
            ' A cancelled input box returns an empty string, so nothing is searched and the
            ' remembered text is cleared.
            find = InputBox("Enter the text to find:", Application.ProductName, _find)
        End If
        If (find <> "") Then
            Me._showWaitCursor(True)
            ' Encoding.ASCII turns characters outside ASCII into '?'. With a selection, the search
            ' starts one byte past its start, so a match selected at 10 makes the next search
            ' begin at 11.
            Dim idx As Long = Me.srcHex.Find(System.Text.Encoding.ASCII.GetBytes(find), (Me.srcHex.SelectionStart + IIf(Me.srcHex.SelectionLength > 0, 1, 0)))
            Me._showWaitCursor(False)
            If idx = -1 Then
                MessageBox.Show("Cannot find """ & find & """", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' A miss forgets the text, so the next F3 asks again instead of repeating a
                ' failing search.
                find = ""
            End If
        End If
        _find = find
    End Sub
#End Region

End Class
