Imports System.Net
Imports System.Reflection
Imports System.Text
Imports javaSpy

Public Class PacketSpyTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own main form and Packet
    ''' Spy, and Dispose closes them again.
    ''' </summary>
    Private ReadOnly frm As frmPacketSpy = OpenFromMenu(Of frmPacketSpy)(CType(MainForm(), frmMain).mnuPacketSpy)

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>An IPv4 packet with a TCP (6) or UDP (17) header and the payload.</summary>
    Private Shared Function RawPacket(ByVal protocol As Byte, ByVal source As String, ByVal sourcePort As Integer, ByVal destination As String, ByVal destinationPort As Integer, ByVal payload As Byte()) As Byte()
        ' TCP gets a 20-byte transport header; UDP and any other protocol value get 8 bytes.
        Dim headerLength As Integer = If(protocol = 6, 20, 8)
        ' The length covers the IP header, the transport header and the payload. For example, TCP
        ' with "GET /" is 20 + 20 + 5 = 45 bytes.
        Dim raw(20 + headerLength + payload.Length - 1) As Byte
        ' &H45 means IPv4 with a 20-byte header. Bytes 2 and 3 hold the total length big-endian,
        ' and clsPacket checks it against the array length.
        raw(0) = &H45 : raw(2) = CByte(raw.Length >> 8) : raw(3) = CByte(raw.Length And 255)
        ' The TTL and checksum are fixed values that the packet view is checked against; every
        ' other header byte stays zero.
        raw(8) = 64 : raw(9) = protocol : raw(10) = &HAB : raw(11) = &HCD
        IPAddress.Parse(source).GetAddressBytes.CopyTo(raw, 12)
        IPAddress.Parse(destination).GetAddressBytes.CopyTo(raw, 16)
        raw(20) = CByte(sourcePort >> 8) : raw(21) = CByte(sourcePort And 255)
        raw(22) = CByte(destinationPort >> 8) : raw(23) = CByte(destinationPort And 255)
        payload.CopyTo(raw, 20 + headerLength)
        Return raw
    End Function

    ''' <summary>Hands a packet to the form the way its monitor does.</summary>
    Private Sub Feed(ByVal raw As Byte())
        ' OnNewPacket is private, so it is invoked by reflection with no sender and a parsed
        ' clsPacket.
        frm.GetType.GetMethod("OnNewPacket", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {Nothing, New clsPacketMonitor.clsPacket(raw)})
    End Sub

    Private Function Select0(ByVal index As Integer) As ListViewItem
        Dim item As ListViewItem = frm.lvPacketSpy.Items(index)
        item.Selected = True
        Return item
    End Function

    <Fact>
    Public Sub MonitorRefusesThisSystem()
        ' The tests run off Windows, where the form reports this error and leaves monitoring
        ' disabled.
        Assert.StartsWith("Error: This program requires Windows", frm.lblStatus.Text)
        Assert.False(frm.btnMonitor.Enabled)
    End Sub

    <Fact>
    Public Sub FiltersKeepOnlyMatchingPackets()
        ' A packet passes the port filter when either of its ports matches, as the kept fifth
        ' packet with source port 80 shows.
        frm.cboProtocol.Text = "Tcp" : frm.txtPort.Text = "80"
        Feed(RawPacket(6, "127.0.0.1", 1234, "127.0.0.2", 80, Encoding.ASCII.GetBytes("GET /")))
        Feed(RawPacket(17, "127.0.0.1", 1234, "127.0.0.2", 80, {}))
        Feed(RawPacket(6, "127.0.0.1", 1234, "127.0.0.2", 81, {}))
        frm.txtIP.Text = "127.0.0.2"
        Feed(RawPacket(6, "127.0.0.3", 80, "127.0.0.4", 5, {}))
        Feed(RawPacket(6, "127.0.0.2", 80, "127.0.0.4", 5, {}))
        Assert.Equal(2, frm.lvPacketSpy.Items.Count)
        Dim first As ListViewItem = frm.lvPacketSpy.Items(0)
        Assert.Equal({"Tcp", "127.0.0.1:1234", "127.0.0.2:80", "45"}, first.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text))
        ' The first packet's 45 bytes plus the 40 bytes of the last, empty TCP packet give 85.
        Assert.Equal("Intercepted 2 packet(s) [85 byte(s)]", frm.lblStatus.Text)

        frm.btnClear.PerformClick()
        Assert.Equal(0, frm.lvPacketSpy.Items.Count)
        Assert.Equal("Ready", frm.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub FindAndFindUnicodeSelectTheMatchingPacket()
        Feed(RawPacket(17, "127.0.0.1", 53, "127.0.0.2", 53, Encoding.ASCII.GetBytes("hello")))
        Feed(RawPacket(17, "127.0.0.1", 53, "127.0.0.2", 53, Encoding.Unicode.GetBytes("WORLD")))
        DialogsOf(Sub() frm.lblFind.PerformClick(), "hello")
        Assert.True(frm.lvPacketSpy.Items(0).Selected)
        ' Plain Find looks for ASCII bytes, which packet 1's UTF-16 payload does not hold, so a
        ' not-found box follows the prompt.
        Assert.Equal({"Enter the text to find:", "Cannot find ""WORLD"""}, DialogsOf(Sub() frm.lblFind.PerformClick(), "WORLD"))
        ' Find Unicode encodes the text as UTF-16 first, so it matches packet 1.
        Assert.Equal({"Enter the Unicode text to find:"}, DialogsOf(Sub() frm.lblFindUnicode.PerformClick(), "WORLD"))
        Assert.True(frm.lvPacketSpy.Items(1).Selected)
    End Sub

    <Fact>
    Public Sub CopyPutsTheRowOnTheClipboard()
        Feed(RawPacket(17, "127.0.0.1", 53, "127.0.0.2", 1053, {}))
        Dim item As ListViewItem = Select0(0)
        frm.mnuCopy.PerformClick()
        ' An empty UDP packet is 20 + 8 = 28 bytes, and the row's columns are joined with tabs.
        Assert.Equal(item.Text & vbTab & "Udp" & vbTab & "127.0.0.1:53" & vbTab & "127.0.0.2:1053" & vbTab & "28", Clipboard.GetText)
    End Sub

    <Fact>
    Public Sub ViewPacketShowsHeaderAndBytes()
        ' The packet is 44 bytes in all; the payload sits at offsets 40 to 43, with 65 at 41 and
        ' 66 at 43.
        Dim raw As Byte() = RawPacket(6, "127.0.0.1", 1234, "127.0.0.2", 80, {0, 65, 0, 66})
        Feed(raw)
        Select0(0)
        frm.mnuViewPacket.PerformClick()
        Dim view As frmPacketDisplay = Application.OpenForms.OfType(Of frmPacketDisplay).Single
        ' The hex control may not hold the bytes at once, so messages are pumped until its length
        ' matches.
        Assert.True(WaitFor(Function() view.hexPacket.ByteProvider.Length = raw.Length))
        Assert.Equal(raw, view.hexPacket.ByteProvider.Bytes.GetBytes)
        Dim fields As Dictionary(Of String, String) = CType(view.Controls.Find("lvPacket", True)(0), ListView).Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text, Function(i) i.SubItems(1).Text)
        Assert.Equal("127.0.0.1:1234", fields("Source"))
        Assert.Equal("127.0.0.2:80", fields("Destination"))
        Assert.Equal("Tcp", fields("Protocol"))
        Assert.Equal("64", fields("Time To Live"))
        Assert.Equal("44", fields("Total Length"))
        ' The checksum bytes &HAB, &HCD are shown in reverse order.
        Assert.Equal("CDAB", fields("Checksum"))

        ' The packet is read-only: it can be copied and searched, not cut or pasted.
        view.hexPacket.SelectionStart = 41 : view.hexPacket.SelectionLength = 1
        Assert.True(view.btnCopy.Enabled)
        Assert.False(view.btnCut.Enabled)
        ' Searching from byte 41, "B" is found at offset 43.
        Assert.Equal({"Enter the text to find:"}, DialogsOf(Sub() view.btnFind.PerformClick(), "B"))
        Assert.Equal(43L, view.hexPacket.SelectionStart)
        ' Stripping nulls drops every zero byte, header zeros included, and then disables the
        ' button.
        view.btnStripNulls.PerformClick()
        Assert.Equal(raw.Where(Function(b) b <> 0).ToArray, view.hexPacket.ByteProvider.Bytes.GetBytes)
        Assert.False(view.btnStripNulls.Enabled)
    End Sub

    <Fact>
    Public Sub PacketRejectsBadBytes()
        Assert.Throws(Of ArgumentNullException)(Function() New clsPacketMonitor.clsPacket(Nothing))
        ' Nineteen bytes are one short of the 20-byte IPv4 header.
        Assert.Throws(Of ArgumentException)(Function() New clsPacketMonitor.clsPacket(New Byte(18) {}))
        Dim raw As Byte() = RawPacket(17, "127.0.0.1", 1, "127.0.0.2", 2, {})
        ' &H44 declares a 16-byte header, below the IPv4 minimum of 20.
        raw(0) = &H44
        Assert.Throws(Of ArgumentException)(Function() New clsPacketMonitor.clsPacket(raw))
        ' Raising the low length byte makes the stated length 29 against a 28-byte array.
        raw(0) = &H45 : raw(3) += CByte(1)
        Assert.Throws(Of ArgumentException)(Function() New clsPacketMonitor.clsPacket(raw))

        raw = RawPacket(17, "127.0.0.1", 1, "127.0.0.2", 2, {})
        ' An unknown protocol number still parses, as Other, and the addresses are read as usual.
        raw(9) = 99
        Dim other As New clsPacketMonitor.clsPacket(raw)
        Assert.Equal(clsPacketMonitor.Protocol.Other, other.Protocol)
        Assert.Equal("127.0.0.1", other.Source)
    End Sub
End Class
