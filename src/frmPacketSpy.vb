' Lets the user start and stop packet capture on each local IPv4 address and lists the captured
' packets that pass optional protocol, port and IP filters. On load, one monitor is created per
' IPv4 address and stored in the Tag of a drop-down menu item. Checking or unchecking that item
' starts or stops its monitor, and the Stop button, Cancel and closing the form stop every checked
' one. Monitors report packets through OnNewPacket, which can be called off the UI thread and
' moves itself onto it before it filters and adds rows. Each row's Tag holds its packet, which the
' copy, view and two find commands read back.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text

Public Class frmPacketSpy
    Private Delegate Sub UpdatePacketList(ByVal p As clsPacketMonitor.clsPacket)

    ''' <summary>
    ''' Running count and byte sum of the rows actually shown, so filtered-out packets are not
    ''' included; btnClear_Click resets both.
    ''' </summary>
    Private packetsTotal As Integer = 0
    Private packetsSize As Double = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Opens the form with the filter boxes pre-filled; an empty string leaves that filter off,
    ''' because OnNewPacket skips each test whose box text is "".
    ''' </summary>
    Public Sub New(ByVal filterProtocol As String, ByVal filterPort As String, ByVal filterIP As String)
        ' Must run first so that InitializeComponent has created the controls before they are
        ' assigned.
        Me.New()

        cboProtocol.Text = filterProtocol
        txtPort.Text = filterPort
        txtIP.Text = filterIP
    End Sub

    ''' <summary>
    ''' Show/hide the hourglass cursor
    ''' </summary>
    ''' <param name="bShow"></param>
    ''' <remarks></remarks>
    Private Sub _showWaitCursor(ByVal bShow As Boolean)
        If bShow Then
            ' Show hourglass cursor
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If
    End Sub

    Private Sub frmPacketSpy_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A running capture is signalled by btnStop being enabled, so every checked monitor is
        ' stopped before the form closes.
        If (btnStop.Enabled) Then
            btnStop.PerformClick() ' stop all listening interfaces
        End If
    End Sub

    Private Sub frmPacketSpy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The addresses come from resolving the host's own name and can include IPv6 entries,
            ' which the loop skips.
            Dim local As System.Net.IPAddress() = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList
            ' Throwing here sends control to the Catch block, which disables the Monitor and Clear
            ' buttons and puts the message in the status bar.
            If (local.Length = 0) Then
                Throw New NotSupportedException("This computer does not have non-loopback interfaces installed!")
            End If

            Dim index As Integer
            For index = 0 To local.Length - 1
                If (local(index).AddressFamily = Sockets.AddressFamily.InterNetwork) Then
                    ' Only IPv4 addresses get a monitor; the menu item's Tag holds it, and the
                    ' click and stop handlers cast it back from there.
                    Dim monitor As New clsPacketMonitor(local(index))
                    ' Every monitor reports to the same OnNewPacket, which also receives the
                    ' reporting monitor.
                    monitor.NewPacket = New clsPacketMonitor.NewPacketEventHandler(AddressOf Me.OnNewPacket)

                    Dim item As New ToolStripMenuItem(local(index).ToString(), Nothing, New EventHandler(AddressOf Me.OnHostsClick))
                    item.Tag = monitor

                    btnMonitor.DropDown.Items.Add(item)
                End If
            Next
        Catch err As Exception
            btnMonitor.Enabled = False 'no listen interfaces
            btnClear.Enabled = False
            lblStatus.Text = "Error: " + err.Message
        End Try
    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStop.Click
        btnStop.Enabled = False
        Me.Text = "javaSpy :: Packet Spy"
        ' Only checked items have running monitors, so only those are stopped and then unchecked.
        For Each it As ToolStripMenuItem In btnMonitor.DropDown.Items
            If (it.Checked) Then
                Dim monitor As clsPacketMonitor = CType(it.Tag, clsPacketMonitor)
                monitor.Stop()
                it.Checked = False
            End If
        Next
        ' Only the "Monitoring" text is replaced, so a packet count or error message stays
        ' visible.
        If (lblStatus.Text = "Monitoring") Then
            lblStatus.Text = "Ready"
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Shares the lock with OnNewPacket so that clearing the rows and resetting the counters
        ' happen together.
        SyncLock lvPacketSpy
            lvPacketSpy.Items.Clear()
            packetsTotal = 0
            packetsSize = 0
            lblStatus.Text = "Ready"
        End SyncLock
    End Sub

    Private Sub OnHostsClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim it As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim monitor As clsPacketMonitor = CType(it.Tag, clsPacketMonitor)
        Dim numMonitors As Integer = 0
        ' The check is toggled before counting, so numMonitors reflects the new state. For
        ' example, if two items were checked and this one is now unchecked, the count is 1.
        it.Checked = Not (it.Checked)

        For Each i As ToolStripMenuItem In btnMonitor.DropDown.Items
            If i.Checked Then
                numMonitors = numMonitors + 1
            End If
        Next

        ' The title names the IP only when this is the single checked item.
        If (it.Checked) Then
            Try
                monitor.Start()
                btnStop.Enabled = True

                If numMonitors = 1 Then
                    Me.Text = "javaSpy :: Packet Spy :: Monitoring " + monitor.IP.ToString()
                Else
                    Me.Text = "javaSpy :: Packet Spy :: Monitoring multiple interfaces"
                End If

                lblStatus.Text = "Monitoring"
            Catch err As Exception
                ' If Start throws, the check is undone so the item matches its monitor, and
                ' btnStop and the title keep their earlier state.
                it.Checked = False
                MessageBox.Show("Error: " + err.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            ' After stopping, the title is rebuilt from what remains checked: with none, Stop is
            ' disabled; with one, that item's IP is looked up; with more, "multiple" is shown.
            monitor.Stop()
            If numMonitors = 0 Then
                btnStop.Enabled = False
                Me.Text = "javaSpy :: Packet Spy"
                If (lblStatus.Text = "Monitoring") Then
                    lblStatus.Text = "Ready"
                End If
            ElseIf numMonitors = 1 Then
                Dim host As String = ""

                For Each i As ToolStripMenuItem In btnMonitor.DropDown.Items
                    If i.Checked Then
                        Dim optMonitor As clsPacketMonitor = CType(i.Tag, clsPacketMonitor)
                        host = optMonitor.IP.ToString
                        Exit For
                    End If
                Next

                Me.Text = "javaSpy :: Packet Spy :: Monitoring " + host
            Else
                Me.Text = "javaSpy :: Packet Spy :: Monitoring multiple interfaces"
            End If
        End If
    End Sub

    Private Sub OnNewPacket(ByVal pm As clsPacketMonitor, ByVal p As clsPacketMonitor.clsPacket)
        ' Invoke reruns this method on the UI thread and blocks the calling thread until it
        ' finishes, so all filtering and control access happen on the UI thread.
        If (Me.InvokeRequired) Then
            Me.Invoke(New clsPacketMonitor.NewPacketEventHandler(AddressOf Me.OnNewPacket), New Object() {pm, p})
        Else
            Dim matchFilter As Boolean = True

            ' The protocol filter is an exact, case-sensitive text comparison with
            ' p.Protocol.ToString().
            If cboProtocol.Text <> "" AndAlso cboProtocol.Text <> p.Protocol.ToString() Then
                matchFilter = False
            End If

            If matchFilter AndAlso txtPort.Text <> "" Then
                Dim portMatches As Boolean = False
                Dim port As String

                If p.Source.Contains(":") Then
                    port = p.Source.Split(":"c)(1)
                    If txtPort.Text = port Then
                        portMatches = True
                    End If
                End If

                If Not (portMatches) AndAlso p.Destination.Contains(":") Then
                    port = p.Destination.Split(":"c)(1)
                    If txtPort.Text = port Then
                        portMatches = True
                    End If
                End If

                matchFilter = portMatches
            End If

            ' Works the same way as the port test but uses the part before the colon, so only an
            ' exact address string matches.
            If matchFilter AndAlso txtIP.Text <> "" Then
                Dim ipMatches As Boolean = False
                Dim ip As String

                If p.Source.Contains(":") Then
                    ip = p.Source.Split(":"c)(0)
                    If txtIP.Text = ip Then
                        ipMatches = True
                    End If
                End If

                If Not (ipMatches) AndAlso p.Destination.Contains(":") Then
                    ip = p.Destination.Split(":"c)(0)
                    If txtIP.Text = ip Then
                        ipMatches = True
                    End If
                End If

                matchFilter = ipMatches
            End If

            If (matchFilter) Then
                SyncLock lvPacketSpy
                    packetsTotal += 1
                    packetsSize = packetsSize + p.TotalLength

                    ' The columns are time, protocol, source, destination and length; Tag keeps
                    ' the packet for the view and find commands.
                    Dim li As ListViewItem = lvPacketSpy.Items.Add(New ListViewItem(New String() {p.Time.ToString(), p.Protocol.ToString(), p.Source, p.Destination, p.TotalLength.ToString()}))
                    li.Tag = p
                    li = Nothing

                    ' The format "###,##0" groups thousands and still prints 0 for zero. For
                    ' example, 1234567 becomes "1,234,567" under a comma-grouping culture.
                    lblStatus.Text = String.Format("Intercepted {0} packet(s) [{1} byte(s)]", packetsTotal.ToString("###,##0"), packetsSize.ToString("###,##0"))
                    ' Lets the window repaint and handle input while packets keep arriving.
                    Application.DoEvents()
                End SyncLock
            End If
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click
        If (lvPacketSpy.SelectedItems.Count > 0) Then
            Try
                ' Builds one tab-separated line from the first selected row, with no trailing tab;
                ' any exception, including one from the clipboard, is ignored.
                Dim txt As String = lvPacketSpy.SelectedItems(0).Text + vbTab
                Dim i As Integer
                For i = 1 To lvPacketSpy.SelectedItems(0).SubItems.Count - 1
                    txt = txt + lvPacketSpy.SelectedItems(0).SubItems(i).Text

                    If (i < lvPacketSpy.SelectedItems(0).SubItems.Count - 1) Then
                        txt = txt + vbTab
                    End If
                Next
                Clipboard.SetText(txt, TextDataFormat.Text)
            Catch
            End Try
        End If
    End Sub
    Private Sub mnuViewPacket_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewPacket.Click
        If (lvPacketSpy.SelectedItems.Count > 0) Then
            ' Shows the first selected packet in a non-modal window owned by this form.
            Dim pDisp As New frmPacketDisplay(CType(lvPacketSpy.SelectedItems(0).Tag, clsPacketMonitor.clsPacket))
            pDisp.Show(Me)
            pDisp = Nothing
        End If
    End Sub

    Private Sub lvPacketSpy_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvPacketSpy.DoubleClick
        mnuViewPacket.PerformClick()
    End Sub
    Private Sub lvPacketSpy_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvPacketSpy.KeyUp
        If e.KeyCode = Keys.F3 Then
            ' Passing Nothing as e is how lblFind_Click recognises F3 and repeats the last search
            ' without prompting.
            lblFind_Click(sender, Nothing)
        ElseIf e.KeyCode = Keys.Enter Then
            mnuViewPacket.PerformClick()
        End If
    End Sub

    Private Sub lblFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblFind.Click
        ' Static keeps the last search text between calls.
        Static previousText As String = ""
        Dim findText As String = ""
        If e Is Nothing And previousText <> "" Then
            'F3 pressed
            findText = previousText
        Else
            findText = InputBox("Enter the text to find:", Application.ProductName, previousText)
        End If

        If findText <> "" Then
            _showWaitCursor(True)

            ' Searching starts after the selected row. The loop skips items until it passes
            ' startAt and then tests each later item. With nothing selected it starts at the first
            ' row. It does not wrap around, so a match that lies only above the selection is
            ' reported as not found.
            Dim startAt As ListViewItem = Nothing
            Dim foundResult As ListViewItem = Nothing
            If lvPacketSpy.SelectedItems.Count > 0 Then
                startAt = lvPacketSpy.SelectedItems(0)
            End If

            For Each li As ListViewItem In lvPacketSpy.Items
                If startAt Is Nothing Then
                    'if no starting point, or passed selecting point, we have a winner
                    Dim p As clsPacketMonitor.clsPacket = DirectCast(li.Tag, clsPacketMonitor.clsPacket)
                    ' The raw bytes are decoded as ASCII, so bytes above 127 become "?", and
                    ' Contains is case-sensitive.
                    If Encoding.ASCII.GetString(p.Raw).Contains(findText) Then
                        'we have a match
                        foundResult = li
                        Exit For
                    End If
                Else
                    If li.Equals(startAt) Then
                        startAt = Nothing
                    End If
                End If
            Next
            _showWaitCursor(False)
            If Not foundResult Is Nothing Then
                foundResult.EnsureVisible()
                foundResult.Selected = True
                foundResult.Focused = True
            Else
                MessageBox.Show("Cannot find """ & findText & """", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Clearing the text empties previousText, so the next F3 prompts again instead of
                ' repeating a failed search.
                findText = ""
            End If
        End If
        previousText = findText
    End Sub
    ''' <summary>
    ''' Works like lblFind_Click with its own remembered text; the only difference is that NUL
    ''' characters are removed before matching.
    ''' </summary>
    Private Sub lblFindUnicode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblFindUnicode.Click
        Static previousText As String = ""
        Dim findText As String = ""
        If e Is Nothing And previousText <> "" Then
            'F3 pressed
            findText = previousText
        Else
            findText = InputBox("Enter the Unicode text to find:", Application.ProductName, previousText)
        End If

        If findText <> "" Then
            _showWaitCursor(True)

            Dim startAt As ListViewItem = Nothing
            Dim foundResult As ListViewItem = Nothing
            If lvPacketSpy.SelectedItems.Count > 0 Then
                startAt = lvPacketSpy.SelectedItems(0)
            End If

            For Each li As ListViewItem In lvPacketSpy.Items
                If startAt Is Nothing Then
                    'if no starting point, or passed selecting point, we have a winner
                    Dim p As clsPacketMonitor.clsPacket = DirectCast(li.Tag, clsPacketMonitor.clsPacket)
                    ' Removing NULs lets UTF-16LE text made of ASCII characters match. For
                    ' example, the bytes "A",0,"B",0 decode to "A", NUL, "B", NUL, which becomes
                    ' "AB". Bytes on either side of any other zero byte are joined as well.
                    If Encoding.ASCII.GetString(p.Raw).Replace(vbNullChar, "").Contains(findText) Then
                        'we have a match
                        foundResult = li
                        Exit For
                    End If
                Else
                    If li.Equals(startAt) Then
                        startAt = Nothing
                    End If
                End If
            Next
            _showWaitCursor(False)
            If Not foundResult Is Nothing Then
                foundResult.EnsureVisible()
                foundResult.Selected = True
                foundResult.Focused = True
            Else
                MessageBox.Show("Cannot find """ & findText & """", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                findText = ""
            End If
        End If
        previousText = findText
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Stops any running capture the same way the Stop button does; this handler does nothing
        ' else.
        If (btnStop.Enabled) Then
            btnStop.PerformClick()
        End If
    End Sub
End Class
