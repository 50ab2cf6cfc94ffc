Imports System.Net
Imports System.Net.Sockets
Imports javaSpy

''' <summary>
''' The constructor builds a loopback listener, a client connected to it with the accepted end, and
''' a bound UDP socket, all before the Net Spy form is opened. Dispose closes the forms and then the
''' sockets.
''' </summary>
Public Class NetSpyTests
    Implements IDisposable

    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, FreePort())
    Private ReadOnly client As New TcpClient
    Private ReadOnly accepted As TcpClient
    Private ReadOnly udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, FreePort()))
    Private ReadOnly frm As frmNetSpy

    Public Sub New()
        listener.Start()
        client.Connect(CType(listener.LocalEndpoint, IPEndPoint))
        ' The client's Connect has already completed against the started listener, so
        ' AcceptTcpClient takes the pending connection and returns.
        accepted = listener.AcceptTcpClient
        frm = OpenFromMenu(Of frmNetSpy)(CType(MainForm(), frmMain).mnuNetSpy)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        client.Close() : accepted.Close() : listener.Stop() : udp.Close()
    End Sub

    Private ReadOnly Property ListenPort As Integer
        Get
            ' Both ports are read from the live sockets. The client's local port is assigned by
            ' the system when it connects.
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private ReadOnly Property ClientPort As Integer
        Get
            Return CType(client.Client.LocalEndPoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>The listed row with these columns, or Nothing.</summary>
    Private Function Row(ByVal ParamArray columns As String()) As ListViewItem
        ' Only as many leading columns as are given are compared, so a row can be matched by a
        ' prefix such as protocol and local address. FirstOrDefault gives Nothing when no row
        ' matches.
        Return frm.lvNetSpy.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).Take(columns.Length).SequenceEqual(columns))
    End Function

    Private Sub ShowNumbers()
        frm.mnuResolveAddresses.PerformClick()
        frm.mnuResolvePortNames.PerformClick()
        ' One click on each menu item turns it off, which the assert checks, so addresses and
        ' ports appear as numbers.
        Assert.False(frm.mnuResolveAddresses.Checked Or frm.mnuResolvePortNames.Checked)
    End Sub

    <Fact>
    Public Sub ListsListenersConnectionsAndUdpSockets()
        ShowNumbers()
        Dim udpPort As Integer = CType(udp.Client.LocalEndPoint, IPEndPoint).Port
        Assert.NotNull(Row("Tcp", "127.0.0.1: " & ListenPort, "0.0.0.0: 0", "LISTENING"))
        Assert.NotNull(Row("Tcp", "127.0.0.1: " & ClientPort, "127.0.0.1: " & ListenPort, "ESTABLISHED"))
        Assert.NotNull(Row("Udp", "127.0.0.1: " & udpPort, "*.*.*.*: *", ""))
        Dim all As Integer = frm.lvNetSpy.Items.Count
        ' The status text counts the ESTABLISHED rows against all the rows listed.
        Dim established As Integer = frm.lvNetSpy.Items.Cast(Of ListViewItem).Count(Function(i) i.SubItems(3).Text = "ESTABLISHED")
        Dim status As String = String.Format("{0} connected endpoint(s) out of {1} endpoint(s) found", established, all)
        Assert.Equal(status, frm.lblStatus.Text)

        ' After this click only connected rows remain, yet the status text still counts every
        ' endpoint that was found.
        frm.mnuShowUnconnectedEndpoints.PerformClick()
        Assert.NotNull(Row("Tcp", "127.0.0.1: " & ClientPort, "127.0.0.1: " & ListenPort, "ESTABLISHED"))
        Assert.Equal(established, frm.lvNetSpy.Items.Count)
        Assert.Equal(status, frm.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub ResolvesAddressesAndPortNames()
        ' 1080 is "socks" in the program's port list.
        Dim socks As New TcpListener(IPAddress.Loopback, 1080)
        socks.Start()
        Try
            ' With both kinds of resolution left on, loopback appears as "localhost" and port 1080
            ' appears by its name.
            frm.mnuRefresh.PerformClick()
            Dim row As ListViewItem = Me.Row("Tcp", "localhost: socks", "0.0.0.0: 0", "LISTENING")
            Assert.NotNull(row)
            Assert.NotNull(Me.Row("Tcp", "localhost: " & ClientPort, "localhost: " & ListenPort, "ESTABLISHED"))

            ' Packet Spy on a listening row filters its local port, the name turned back into a number.
            row.Selected = True
            frm.mnuPacketSpy.PerformClick()
            Dim spy As frmPacketSpy = Application.OpenForms.OfType(Of frmPacketSpy).Single
            ' For a listening row, only the local port is filled in, and the remote IP stays
            ' empty.
            Assert.Equal({"Tcp", "1080", ""}, {spy.cboProtocol.Text, spy.txtPort.Text, spy.txtIP.Text})
        Finally
            socks.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub PacketSpyOnAConnectionFiltersItsRemoteEnd()
        ShowNumbers()
        Row("Tcp", "127.0.0.1: " & ClientPort, "127.0.0.1: " & ListenPort, "ESTABLISHED").Selected = True
        frm.mnuPacketSpy.PerformClick()
        Dim spy As frmPacketSpy = Application.OpenForms.OfType(Of frmPacketSpy).Single
        ' For a connection, the filter takes the remote end's port and IP.
        Assert.Equal({"Tcp", ListenPort.ToString, "127.0.0.1"}, {spy.cboProtocol.Text, spy.txtPort.Text, spy.txtIP.Text})
    End Sub

    <Fact>
    Public Sub CopyPutsTheRowOnTheClipboard()
        ShowNumbers()
        Row("Tcp", "127.0.0.1: " & ListenPort).Selected = True
        frm.mnuCopy.PerformClick()
        ' Copy puts the row's columns on the clipboard, joined by tabs.
        Assert.Equal("Tcp" & vbTab & "127.0.0.1: " & ListenPort & vbTab & "0.0.0.0: 0" & vbTab & "LISTENING", Clipboard.GetText)
    End Sub

    <Fact>
    Public Sub AutoRefreshListsNewEndpoints()
        ShowNumbers()
        frm.mnuAutoRefresh5.PerformClick()
        ' Checking the 5 item leaves the 15 item unchecked.
        Assert.True(frm.mnuAutoRefresh5.Checked And Not frm.mnuAutoRefresh15.Checked)
        Dim later As New TcpListener(IPAddress.Loopback, FreePort())
        later.Start()
        Try
            Dim local As String = "127.0.0.1: " & CType(later.LocalEndpoint, IPEndPoint).Port
            ' The new listener is opened after the form, so it shows up only through the timer's
            ' refresh.
            Assert.True(WaitFor(Function() Row("Tcp", local) IsNot Nothing, 8))
            frm.mnuAutoRefresh0.PerformClick()
            ' The 0 item turns the refresh timer off.
            Assert.False(frm.timerRefresh.Enabled)
        Finally
            later.Stop()
        End Try
    End Sub

    ''' <summary>A counter's value on a Net Stats tab, by its row name.</summary>
    Private Shared Function Counter(ByVal list As ListView, ByVal name As String, Optional ByVal column As Integer = 1) As Long
        ' AllowThousands lets counters with group separators parse. Single fails when the name is
        ' missing or appears twice. The column parameter exists because the ICMP tab's echo count
        ' is read from column 2.
        Return Long.Parse(list.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = name).SubItems(column).Text, Globalization.NumberStyles.AllowThousands)
    End Function

    <Fact>
    Public Sub NetStatsCountersRiseWithTraffic()
        Raise(frm.lblIcon, "OnDoubleClick", EventArgs.Empty)
        Dim stats As frmNetStats = Application.OpenForms.OfType(Of frmNetStats).Single
        Assert.Equal("64", stats.lvIP.Items(1).SubItems(1).Text)
        Dim segments As Long = Counter(stats.lvTCP, "Segments sent")
        Dim datagrams As Long = Counter(stats.lvUDP, "Sent datagrams")
        Dim requests As Long = Counter(stats.lvIP, "Outgoing datagrams requested")
        Dim echos As Long = Counter(stats.lvICMP, "Echo requests", 2)

        ' One TCP write, one UDP datagram sent to the socket itself, and one loopback ping each
        ' add traffic, and the test then waits until every counter rises above its starting value.
        client.GetStream.Write({1, 2, 3}, 0, 3)
        udp.Send({1}, 1, CType(udp.Client.LocalEndPoint, IPEndPoint))
        Using ping As New NetworkInformation.Ping
            ping.Send(IPAddress.Loopback)
        End Using
        Assert.True(WaitFor(Function() Counter(stats.lvTCP, "Segments sent") > segments AndAlso Counter(stats.lvUDP, "Sent datagrams") > datagrams _
                                AndAlso Counter(stats.lvIP, "Outgoing datagrams requested") > requests AndAlso Counter(stats.lvICMP, "Echo requests", 2) > echos, 5))

        Dim tabs As New Dictionary(Of ToolStripMenuItem, ListView) From {{stats.mnuCopy_IP, stats.lvIP}, {stats.mnuCopy_TCP, stats.lvTCP}, {stats.mnuCopy_UDP, stats.lvUDP}, {stats.mnuCopy_ICMP, stats.lvICMP}}
        For Each tab As KeyValuePair(Of ToolStripMenuItem, ListView) In tabs
            tab.Key.PerformClick()
            Dim first As ListViewItem = tab.Value.Items(0)
            ' Each copy item puts its whole tab on the clipboard. The first line is the first row
            ' joined by tabs, and there is one non-empty line for each row.
            Assert.StartsWith(String.Join(vbTab, first.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text)) & vbCrLf, Clipboard.GetText)
            Assert.Equal(tab.Value.Items.Count, Clipboard.GetText.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Length)
        Next
    End Sub
End Class
