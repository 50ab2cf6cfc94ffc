''' <summary>
''' Shows live client and server connection statistics taken from the owning frmIPSpy window, in two
''' two-column list views. The constructor stores the host. Load builds fixed rows keyed by name.
''' timerUpdate_Tick then rewrites each row's second column from the host's counters and controls,
''' so the keys added in Load must match the keys the tick looks up. The two copy menu handlers turn
''' a list view into tab-separated lines on the clipboard.
''' </summary>
Public Class frmIPStats
    ''' <summary>
    ''' Host form that supplies every displayed value; the tick reads it, so it must be set before
    ''' Load runs.
    ''' </summary>
    Private _thisHost As frmIPSpy = Nothing

    Public Sub New(ByVal thisHost As frmIPSpy)
        InitializeComponent()
        _thisHost = thisHost
    End Sub

    Private Sub frmIPStats_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With lvClient
            ' Each row gets a key the tick uses to find it, and the empty subitem creates column
            ' 1, which the tick and the copy handlers index.
            .Items.Add("Status", "Status", 0).SubItems.Add("")
            .Items.Add("Connected", "Connected To", 0).SubItems.Add("")
            .Items.Add("BytesRecv", "Bytes Received", 0).SubItems.Add("")
            .Items.Add("BytesSent", "Bytes Sent", 0).SubItems.Add("")
            .Items.Add("PacketsRecv", "Packets Received", 0).SubItems.Add("")
            .Items.Add("PacketsSent", "Packets Sent", 0).SubItems.Add("")
        End With
        With lvServer
            .Items.Add("Status", "Status", 0).SubItems.Add("")
            .Items.Add("Connected", "Connection From", 0).SubItems.Add("")
            .Items.Add("BytesRecv", "Bytes Received", 0).SubItems.Add("")
            .Items.Add("BytesSent", "Bytes Sent", 0).SubItems.Add("")
            .Items.Add("PacketsRecv", "Packets Received", 0).SubItems.Add("")
            .Items.Add("PacketsSent", "Packets Sent", 0).SubItems.Add("")
        End With
        ' Calling the tick directly fills in the values at once, instead of leaving them blank
        ' until the first timer interval.
        timerUpdate_Tick(Nothing, Nothing)
    End Sub

    Private Sub mnuClientCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClientCopy.Click
        ' Any failure, such as the clipboard being unavailable, is swallowed, so the copy silently
        ' does nothing.
        Try
            Dim strCompile As String = ""
            For i As Integer = 0 To lvClient.Items.Count - 1
                ' Each row adds a line like "Bytes Sent", a tab, "1,024" and a CRLF, in display
                ' order.
                strCompile &= lvClient.Items(i).Text & vbTab & lvClient.Items(i).SubItems(1).Text & vbCrLf
            Next
            Clipboard.SetText(strCompile, TextDataFormat.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuServerCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuServerCopy.Click
        Try
            Dim strCompile As String = ""
            For i As Integer = 0 To lvServer.Items.Count - 1
                strCompile &= lvServer.Items(i).Text & vbTab & lvServer.Items(i).SubItems(1).Text & vbCrLf
            Next
            Clipboard.SetText(strCompile, TextDataFormat.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub timerUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerUpdate.Tick
        With lvClient
            ' The client button's Tag is read as a Boolean and serves as the connected flag.
            .Items("Status").SubItems(1).Text = IIf(_thisHost.btnClientCmd.Tag, "Connected", "Disconnected")
            ' Counters are shown only while connected; otherwise every detail row is cleared.
            If .Items("Status").SubItems(1).Text = "Connected" Then
                .Items("Connected").SubItems(1).Text = _thisHost.ClientDisplayText
                ' "###,##0" groups thousands and still shows 0 for zero, so 1234567 becomes
                ' "1,234,567".
                .Items("BytesRecv").SubItems(1).Text = _thisHost.ClientBytesRecvCount.ToString("###,##0")
                .Items("BytesSent").SubItems(1).Text = _thisHost.ClientBytesSentCount.ToString("###,##0")
                .Items("PacketsRecv").SubItems(1).Text = _thisHost.ClientPacketsRecvCount.ToString("###,##0")
                .Items("PacketsSent").SubItems(1).Text = _thisHost.ClientPacketsSentCount.ToString("###,##0")
            Else
                .Items("Connected").SubItems(1).Text = ""
                .Items("BytesRecv").SubItems(1).Text = ""
                .Items("BytesSent").SubItems(1).Text = ""
                .Items("PacketsRecv").SubItems(1).Text = ""
                .Items("PacketsSent").SubItems(1).Text = ""
            End If
        End With
        With lvServer
            ' When the server button's Tag is true, the status is "Connected" if the host has
            ' server display text. Otherwise it shows the listening or bound state with the port,
            ' such as "Listening on port 8080". Val makes non-numeric port text show as 0.
            .Items("Status").SubItems(1).Text = IIf(_thisHost.btnServerCmd.Tag, IIf(_thisHost.ServerDisplayText <> "", "Connected", IIf(_thisHost.radTCPIP.Checked, "Listening on", "Binded to") + " port " + CStr(Val(_thisHost.txtServerPort.Text))), "Disconnected")
            ' UDP has no connection, so stats also show while an active UDP server is only bound.
            ' A TCP server that is only listening shows blanks.
            If .Items("Status").SubItems(1).Text = "Connected" Or _
                (.Items("Status").SubItems(1).Text <> "Disconnected" And _
                _thisHost.radUDP.Checked) Then
                .Items("Connected").SubItems(1).Text = _thisHost.ServerDisplayText
                .Items("BytesRecv").SubItems(1).Text = _thisHost.ServerBytesRecvCount.ToString("###,##0")
                .Items("BytesSent").SubItems(1).Text = _thisHost.ServerBytesSentCount.ToString("###,##0")
                .Items("PacketsRecv").SubItems(1).Text = _thisHost.ServerPacketsRecvCount.ToString("###,##0")
                .Items("PacketsSent").SubItems(1).Text = _thisHost.ServerPacketsSentCount.ToString("###,##0")
            Else
                .Items("Connected").SubItems(1).Text = ""
                .Items("BytesRecv").SubItems(1).Text = ""
                .Items("BytesSent").SubItems(1).Text = ""
                .Items("PacketsRecv").SubItems(1).Text = ""
                .Items("PacketsSent").SubItems(1).Text = ""
            End If
        End With
    End Sub
End Class
