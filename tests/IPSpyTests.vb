Imports System.IO
Imports javaSpy

''' <summary>
''' Each test opens a new IP Spy form on a port that FreePort gives; Dispose closes the forms. The
''' port is kept as text because it is typed into boxes and compared with label texts.
''' </summary>
Public Class IPSpyTests
    Implements IDisposable

    Private ReadOnly frm As frmIPSpy = OpenFromMenu(Of frmIPSpy)(CType(MainForm(), frmMain).mnuIPSpy)
    Private ReadOnly port As String = FreePort().ToString

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    Private Sub ListenAndConnect(ByVal host As String)
        ' The server is started before the client, so the client has a listener to reach.
        frm.txtServerHost.Text = "127.0.0.1" : frm.txtServerPort.Text = port
        Click(frm.btnServerCmd)
        ' The host is a parameter so that one test can pass a name that resolves to several
        ' addresses.
        frm.txtClientHost.Text = host : frm.txtClientPort.Text = port
        Click(frm.btnClientCmd)
    End Sub

    ''' <summary>Sends the bytes from one outgoing box and waits for them in the other side's box.</summary>
    Private Sub SendAndReceive(ByVal outBox As Be.Windows.Forms.HexBox, ByVal send As Button, ByVal inBox As Be.Windows.Forms.HexBox, ByVal data As Byte())
        ' The bytes are added straight to the box's provider. The wait compares the receiving
        ' box's total length with data.Length, so it only works if that box started empty; each
        ' test sends just once in each direction for this reason.
        outBox.ByteProvider.Bytes.AddRange(data)
        Click(send)
        Assert.True(WaitFor(Function() inBox.ByteProvider.Length = data.Length))
        Assert.Equal(data, inBox.ByteProvider.Bytes.GetBytes)
    End Sub

    <Fact>
    Public Sub TcpClientAndServerExchangeBytes()
        ListenAndConnect("127.0.0.1")
        Assert.Equal("Client: Connected to 127.0.0.1:" & port, frm.lblClient.Text)
        Assert.True(WaitFor(Function() frm.lblServer.Text.StartsWith("Server: Connection from 127.0.0.1:")))
        ' The values 0 and 255 check that the lowest and highest byte values travel unchanged.
        SendAndReceive(frm.hexClientOut, frm.btnClientSendData, frm.hexServerIn, {72, 105, 0, 255})
        Assert.Equal("Client: Sent 4 byte(s)", frm.lblClient.Text)
        Assert.Equal("Server: Recv 4 byte(s)", frm.lblServer.Text)
        SendAndReceive(frm.hexServerOut, frm.btnServerSendData, frm.hexClientIn, {1, 2, 3})
        Assert.Equal("Client: Recv 3 byte(s)", frm.lblClient.Text)
        Assert.Equal("Server: Sent 3 byte(s)", frm.lblServer.Text)

        ' Clicking the connect button again disconnects. The server sees the disconnect after
        ' Click returns, so that is awaited.
        Click(frm.btnClientCmd)
        Assert.Equal("Client: Ready", frm.lblClient.Text)
        Assert.True(WaitFor(Function() frm.lblServer.Text.StartsWith("Server: Disconnect from")))
        ' Once its client is gone, the server refuses to send and shows a message instead.
        Assert.Equal({"No client connected."}, DialogsOf(Sub() Click(frm.btnServerSendData)))
        Click(frm.btnServerCmd)
        Assert.Equal("Server: Ready", frm.lblServer.Text)
        ' With both sides stopped, the protocol choice can be changed again.
        Assert.True(frm.radUDP.Enabled)
    End Sub

    <Fact>
    Public Sub AClientThatResetsLeavesTheServerListening()
        frm.txtServerHost.Text = "127.0.0.1" : frm.txtServerPort.Text = port
        Click(frm.btnServerCmd)
        ' Two rounds show that the server goes back to listening and accepts a new peer after a
        ' reset.
        For Each round As Integer In {1, 2}
            Dim peer As New Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)
            peer.Connect("127.0.0.1", CInt(port))
            Assert.True(WaitFor(Function() frm.lblServer.Text.StartsWith("Server: Connection from 127.0.0.1:")))
            ' A linger option of True with a timeout of 0 makes Close send a TCP reset instead of
            ' a graceful close.
            peer.LingerState = New Net.Sockets.LingerOption(True, 0)
            peer.Close()
            Assert.True(WaitFor(Function() frm.lblServer.Text.StartsWith("Server: Disconnect from 127.0.0.1:")))
        Next
    End Sub

    <Fact>
    Public Sub UdpClientAndServerExchangeBytes()
        frm.radUDP.Checked = True
        ListenAndConnect("127.0.0.1")
        ' With UDP the server reports binding instead of a connection, so there is no wait for
        ' "Connection from".
        Assert.Equal("Server: Binded to port " & port, frm.lblServer.Text)
        SendAndReceive(frm.hexClientOut, frm.btnClientSendData, frm.hexServerIn, {10, 20})
        SendAndReceive(frm.hexServerOut, frm.btnServerSendData, frm.hexClientIn, {30, 40, 50})
        Assert.Equal("Client: Recv 3 byte(s)", frm.lblClient.Text)
        ' A clsUdpClient built directly gives host:port from ToString; Using disposes it.
        Using client As New clsUdpClient("127.0.0.1", CInt(port))
            Assert.Equal("127.0.0.1:" & port, client.ToString)
        End Using
    End Sub

    <Fact>
    Public Sub MissingHostOrPortIsRefused()
        frm.txtClientPort.Text = port
        ' Only the host is left blank here, yet the refusal happens and the button keeps its
        ' "&Connect" caption, where & marks the access key.
        Assert.Equal({"Error: Please enter the host or port."}, DialogsOf(Sub() Click(frm.btnClientCmd)))
        Assert.Equal("&Connect", frm.btnClientCmd.Text)
        ' A port of 0 is refused as if it were missing, and the server stays Ready.
        frm.txtServerPort.Text = "0"
        Assert.Equal({"Error: Please enter the port."}, DialogsOf(Sub() Click(frm.btnServerCmd)))
        Assert.Equal("Server: Ready", frm.lblServer.Text)
        Assert.Equal({"Not connected."}, DialogsOf(Sub() Click(frm.btnClientSendData)))
    End Sub

    <Fact>
    Public Sub HostWithSeveralAddressesAsksWhichOne()
        ' .ci/run makes javaspy-multi resolve to both ::1 and 127.0.0.1. The choice is found with
        ' the dialog's Find, then chosen.
        Dim choices As New List(Of String)
        ' The callback records every address that is offered. It then queues Find and Choose with
        ' BeginInvoke, so they run after the callback returns, while the dialog's message loop is
        ' running.
        Dim pick As Action(Of Form) = Sub(box)
                                          Dim sel As frmUserSelection = CType(box, frmUserSelection)
                                          choices.AddRange(sel.lvData.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                          sel.BeginInvoke(Sub()
                                                              sel.btnFind.PerformClick()
                                                              sel.btnChoose.PerformClick()
                                                          End Sub)
                                      End Sub
        Assert.Equal({"Enter the text to find:"}, DialogsOf(Sub() ListenAndConnect("javaspy-multi"), "127.0.0.1", pick))
        Assert.Contains("::1", choices)
        Assert.Equal("Client: Connected to 127.0.0.1:" & port, frm.lblClient.Text)

        Click(frm.btnClientCmd)
        ' The first click disconnects. The second click connects again and is asked for an address
        ' again, and Cancel leaves the client Ready and not connected.
        DialogsOf(Sub() Click(frm.btnClientCmd), answer:=Sub(box) CType(box, frmUserSelection).btnCancel.PerformClick())
        Assert.Equal("Client: Ready", frm.lblClient.Text)
        Assert.Equal({"Not connected."}, DialogsOf(Sub() Click(frm.btnClientSendData)))
    End Sub

    <Fact>
    Public Sub LoadAndSaveFileRoundTrip()
        Dim source As String = Path.GetTempFileName, target As String = Path.GetTempFileName
        ' GetTempFileName creates the file, so the target is deleted first and the save has to
        ' create it.
        File.Delete(target)
        File.WriteAllBytes(source, {0, 1, 2, 250})
        ' ChooseFile answers the file dialog with the given path.
        DialogsOf(Sub() Click(frm.btnClientLoadFile), answer:=ChooseFile(frm.fileOpen, source))
        Assert.Equal(New Byte() {0, 1, 2, 250}, frm.hexClientOut.ByteProvider.Bytes.GetBytes)
        DialogsOf(Sub() Click(frm.btnClientSaveFile), answer:=ChooseFile(frm.fileSave, target))
        Assert.Equal(New Byte() {0, 1, 2, 250}, File.ReadAllBytes(target))
    End Sub

    <Fact>
    Public Sub EditToolbarActsOnTheHexBox()
        Dim box As Be.Windows.Forms.HexBox = frm.hexClientOut
        box.ByteProvider.Bytes.AddRange(Text.Encoding.ASCII.GetBytes("abcdef"))
        ' Moving the cursor over the lower part of the box makes the pnlCmd toolbar appear, so the
        ' test waits for it before using its buttons.
        Cursor.Position = box.PointToScreen(New Point(box.Width \ 2, box.Height - 10))
        Assert.True(WaitFor(Function() frm.pnlCmd.Visible))
        frm.btnSelectAll.PerformClick()
        Assert.Equal(6L, box.SelectionLength)
        box.SelectionStart = 1 : box.SelectionLength = 2
        ' Starting from "abcdef", cutting 2 bytes from 1 removes "bc" and leaves "adef"; pasting
        ' at 4 gives "adefbc".
        frm.btnCut.PerformClick()
        Assert.Equal("adef", Text.Encoding.ASCII.GetString(box.ByteProvider.Bytes.GetBytes))
        box.SelectionStart = 4
        frm.btnPaste.PerformClick()
        Assert.Equal("adefbc", Text.Encoding.ASCII.GetString(box.ByteProvider.Bytes.GetBytes))
        box.SelectionStart = 0 : box.SelectionLength = 1
        frm.btnCopy.PerformClick()
        box.SelectionLength = 0 : box.SelectionStart = 6
        ' The copied "a" is pasted at the end, offset 6, which gives "adefbca". Deleting the first
        ' 3 bytes, "ade", then leaves "fbca".
        frm.btnPaste.PerformClick()
        Assert.Equal("adefbca", Text.Encoding.ASCII.GetString(box.ByteProvider.Bytes.GetBytes))
        box.SelectionStart = 0 : box.SelectionLength = 3
        frm.btnDelete.PerformClick()
        Assert.Equal("fbca", Text.Encoding.ASCII.GetString(box.ByteProvider.Bytes.GetBytes))

        box.SelectionStart = 0
        Assert.Equal({"Enter the text to find:"}, DialogsOf(Sub() frm.btnFind.PerformClick(), "ca"))
        ' In "fbca", "ca" starts at 2, and the search selects both of its bytes.
        Assert.Equal(2L, box.SelectionStart)
        Assert.Equal(2L, box.SelectionLength)
        ' Skip(1) drops the Find prompt. The failed search leaves the earlier selection where it
        ' was.
        Assert.Equal({"Cannot find ""zz"""}, DialogsOf(Sub() frm.btnFind.PerformClick(), "zz").Skip(1))
        Assert.Equal(2L, box.SelectionStart)
    End Sub

    <Fact>
    Public Sub ConnectionDetailsCountTheTraffic()
        ListenAndConnect("127.0.0.1")
        Assert.True(WaitFor(Function() frm.lblServer.Text.StartsWith("Server: Connection from")))
        SendAndReceive(frm.hexClientOut, frm.btnClientSendData, frm.hexServerIn, {1, 2, 3, 4})
        SendAndReceive(frm.hexServerOut, frm.btnServerSendData, frm.hexClientIn, {5, 6})
        ' The details form is built on this IP Spy form, and the test reads the second column of
        ' each list.
        Dim details As New frmIPStats(frm)
        details.Show(frm)
        Dim values As Func(Of ListView, String()) = Function(lv) lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray
        ' The byte counts in the client and server lists are mirror images of each other, 2 and 4
        ' against 4 and 2, because each side received what the other sent; the two 1s fit one send
        ' and one receive on each side.
        Assert.Equal({"Connected", "127.0.0.1:" & port, "2", "4", "1", "1"}, values(details.lvClient))
        Dim server As String() = values(details.lvServer)
        Assert.Equal("Connected", server(0))
        Assert.StartsWith("127.0.0.1:", server(1))
        Assert.Equal({"4", "2", "1", "1"}, server.Skip(2))

        Click(frm.btnClientCmd)
        ' After the disconnect, the server list goes back to listening on the same port.
        Assert.True(WaitFor(Function() values(details.lvClient)(0) = "Disconnected" AndAlso values(details.lvServer)(0) = "Listening on port " & port, 5))
    End Sub
End Class
