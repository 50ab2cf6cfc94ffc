' Shows one captured packet in two views: its header fields as name/value rows in a list view, and
' its raw bytes in a hex editor backed by a DynamicByteProvider. The constructor stores the
' packet. Load fills the list and attaches an empty provider, and Shown then adds the raw bytes. A
' floating command panel appears over the hex view while the pointer is on it. PrepareToolbar
' recomputes the panel's button states after every selection change, text change and edit.
' Ctrl+X/C/V and F3 in the hex view call the same button handlers.
Imports Be.Windows.Forms
Imports System.Text

Public Class frmPacketDisplay

    ''' <summary>
    ''' The packet must be stored here, before Load runs, because Load and Shown read it without a
    ''' Nothing check.
    ''' </summary>
    Public Sub New(ByVal p As clsPacketMonitor.clsPacket)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        thisPacket = p
    End Sub

#Region "Properties"

    Private thisPacket As clsPacketMonitor.clsPacket = Nothing
    ''' <summary>
    ''' The form's own byte store for the hex view: Load creates it empty, Shown fills it from the
    ''' packet, and the strip-nulls button rebuilds it; edits in the hex view change its Bytes list.
    ''' </summary>
    Private _Packet As Be.Windows.Forms.DynamicByteProvider = Nothing

    ''' <summary>
    ''' Bytes per line at the minimum form width; Resize adds one more byte for roughly each 36
    ''' pixels of extra width.
    ''' </summary>
    Const BytesPerLine As Integer = 11
#End Region

#Region "Methods"
    ''' <summary>
    ''' Find and strip-nulls call this in true/false pairs around their work, setting both the form
    ''' cursor and UseWaitCursor.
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
    ''' <summary>
    ''' Adds up Left/Top of the control and each parent, stopping at the top-level form, whose own
    ''' position is not added; e.g. the hex view at (4,30) inside a panel at (0,50) gives (5,81),
    ''' including the 1-pixel offset.
    ''' </summary>
    Private Function LocationToClient(ByVal obj As Control) As Point
        Dim x As Integer = 0
        Dim y As Integer = 0
        While (obj IsNot Nothing) AndAlso (Not obj.Equals(obj.TopLevelControl))
            x += obj.Left
            y += obj.Top
            obj = obj.Parent
        End While
        Return New Point((x + 1), (y + 1))
    End Function
    ''' <summary>
    ''' Each Can* query has its own Try so that a failing query only disables its button. Select All
    ''' needs data that is not already fully selected; e.g. 20 bytes with 20 selected disables it.
    ''' </summary>
    Private Sub PrepareToolbar()
        With Me.hexPacket
            Try
                Me.btnCut.Enabled = .CanCut()
            Catch ex As Exception
                Me.btnCut.Enabled = False
            End Try
            Try
                Me.btnCopy.Enabled = .CanCopy()
            Catch ex As Exception
                Me.btnCopy.Enabled = False
            End Try
            Try
                Me.btnPaste.Enabled = .CanPaste()
            Catch ex As Exception
                Me.btnPaste.Enabled = False
            End Try
            Me.btnDelete.Enabled = (.SelectionLength > 0)
            Me.btnSelectAll.Enabled = ((.ByteProvider.Length > 0) And (.ByteProvider.Length <> .SelectionLength))
            Me.btnFind.Enabled = (.ByteProvider.Length > 0)
        End With
    End Sub
#End Region

#Region "Event Handlers"
    '
    Private Sub frmPacketDisplay_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The split container's background shows whether the window is active.
        Me.splitMain.BackColor = Color.FromKnownColor(KnownColor.ControlDark)
    End Sub
    '
    Private Sub frmPacketDisplay_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.splitMain.BackColor = Color.FromKnownColor(KnownColor.InactiveBorder)
    End Sub
    '
    Private Sub frmPacketDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Row order here is the order mnuCopy puts on the clipboard; the checksum row joins its
        ' two bytes as hex, e.g. 1A and 05 give "1A05".
        With Me.lvPacket
            .Items.Add(New ListViewItem(New String() {"Time", Me.thisPacket.Time.ToString()}))
            .Items.Add(New ListViewItem(New String() {"Source", Me.thisPacket.Source}))
            .Items.Add(New ListViewItem(New String() {"Destination", Me.thisPacket.Destination}))
            .Items.Add(New ListViewItem(New String() {"Protocol", Me.thisPacket.Protocol.ToString()}))
            .Items.Add(New ListViewItem(New String() {"Time To Live", Me.thisPacket.TimeToLive.ToString()}))
            .Items.Add(New ListViewItem(New String() {"Version", Me.thisPacket.Version.ToString()}))
            .Items.Add(New ListViewItem(New String() {"Header Length", Me.thisPacket.HeaderLength.ToString()}))
            .Items.Add(New ListViewItem(New String() {"Precedence", Me.thisPacket.Precedence.ToString()}))
            .Items.Add(New ListViewItem(New String() {"Delay", Me.thisPacket.Delay.ToString()}))
            .Items.Add(New ListViewItem(New String() {"Throughput", Me.thisPacket.Throughput.ToString()}))
            .Items.Add(New ListViewItem(New String() {"Reliability", Me.thisPacket.Reliability.ToString()}))
            .Items.Add(New ListViewItem(New String() {"Total Length", Me.thisPacket.TotalLength.ToString()}))
            .Items.Add(New ListViewItem(New String() {"Identification", Me.thisPacket.Identification.ToString()}))
            '
            .Items.Add(New ListViewItem(New String() {"Checksum", Me.thisPacket.Checksum(0).ToString("X2") & Me.thisPacket.Checksum(1).ToString("X2")}))
        End With
        'Init Packet Hex Byte Provider
        Dim bytes() As Byte = New Byte() {}
        ' Starts empty so the form can appear first; the raw bytes are added in Shown.
        Me._Packet = New Be.Windows.Forms.DynamicByteProvider(bytes)
        Me.hexPacket.ByteProvider = Me._Packet
    End Sub
    '
    Private Sub frmPacketDisplay_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'move on to adding/populating Byte Provider
        Me._Packet.Bytes.AddRange(Me.thisPacket.Raw)
        ' Refresh, then turn the scroll bar off and on again, so the control lays out its scroll
        ' bar again for the bytes just added.
        Me.hexPacket.Refresh()
        Me.hexPacket.VScrollBarVisible = False
        Me.hexPacket.VScrollBarVisible = True
        ' Put the caret on the first byte and scroll it into view.
        Me.hexPacket.SelectionStart = 0
        Me.hexPacket.ScrollByteIntoView(0)
    End Sub
    '
    Private Sub frmPacketDisplay_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'CHANGE NO. of BYTES PER LINE
        Me.lvPacket.Columns(1).Width = (Math.Round(Math.Abs(Me.lvPacket.Width - Me.lvPacket.Columns(0).Width - SystemInformation.VerticalScrollBarWidth - 6) / 2) * 2)
        ' Without a minimum width there is no base width to measure the extra width from.
        If Me.MinimumSize.Width > 0 Then
            ' E.g. minimum 600, width 700, border 4: (100-4)/36=2.67 rounds to 3, so 14 bytes per
            ' line.
            Dim iBytesPerLine As Integer = BytesPerLine + (Math.Round((((Me.Size.Width - Me.MinimumSize.Width) - SystemInformation.FrameBorderSize.Width) / 36)))
            Me.hexPacket.BytesPerLine = iBytesPerLine
        End If
    End Sub
    '
    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        ' Copies the list as "name<tab>value" lines; a clipboard failure is ignored and nothing is
        ' copied.
        Try
            'BUILD packet summary data
            Dim data As String = ""
            For idx As Integer = 0 To Me.lvPacket.Items.Count - 1
                data &= Me.lvPacket.Items(idx).Text & vbTab & Me.lvPacket.Items(idx).SubItems(1).Text & vbNewLine
            Next
            Clipboard.SetText(data, TextDataFormat.Text)
        Catch
        End Try
    End Sub
    '
    Private Sub hexPacket_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hexPacket.KeyDown
        ' Sends the clipboard keys through the button handlers so that the toolbar is updated too;
        ' Handled keeps the control from also acting on the key.
        If (e.Control And (e.KeyCode = Keys.X)) Then
            Me.btnCut_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf (e.Control And (e.KeyCode = Keys.C)) Then
            Me.btnCopy_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf (e.Control And (e.KeyCode = Keys.V)) Then
            Me.btnPaste_Click(Nothing, Nothing)
            e.Handled = True
        End If
    End Sub
    '
    Private Sub hexPacket_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hexPacket.KeyUp
        ' Passing Nothing as the event args makes btnFind_Click repeat the last search without
        ' asking, if one is remembered.
        If (e.KeyCode = Keys.F3) Then Me.btnFind_Click(Nothing, Nothing)
    End Sub
    '
    Private Sub hexPacket_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexPacket.MouseEnter
        ' Place the panel at the hex view's top-left and set its buttons before it becomes
        ' visible.
        Me.pnlCmd.Location = Me.LocationToClient(Me.hexPacket)
        Me.PrepareToolbar()
        Me.pnlCmd.Visible = True
    End Sub
    '
    Private Sub hexPacket_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexPacket.MouseLeave
        ' Moving the pointer from the hex view onto the panel raises MouseLeave here, so the panel
        ' is hidden only when the pointer is outside it too.
        If Not Me.RectangleToScreen(New Rectangle(Me.pnlCmd.Left, Me.pnlCmd.Top, Me.pnlCmd.Width, Me.pnlCmd.Height)).Contains(MousePosition) Then
            Me.pnlCmd.Visible = False
        End If
    End Sub
    '
    Private Sub hexPacket_SelectionLengthChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexPacket.SelectionLengthChanged
        Me.PrepareToolbar()
    End Sub
    '
    Private Sub hexPacket_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hexPacket.TextChanged
        Me.PrepareToolbar()
    End Sub
    '
    Private Sub toolEdit_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolEdit.MouseEnter
        Me.PrepareToolbar()
    End Sub
    '
    Private Sub toolEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolEdit.MouseLeave
        ' Moving the pointer from the toolbar back onto the hex view keeps the panel; only leaving
        ' both hides it.
        If Not hexPacket.Parent.RectangleToScreen(New Rectangle(Me.hexPacket.Left, Me.hexPacket.Top, Me.hexPacket.Width, Me.hexPacket.Height)).Contains(MousePosition) Then
            Me.pnlCmd.Visible = False
        End If
    End Sub
    '
    Private Sub btnCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCut.Click
        ' bCut records whether Cut ran; if the selection is still non-empty afterwards, those
        ' bytes are deleted from the provider here and the selection is cleared.
        Dim bCut As Boolean = False
        Try
            If Me.hexPacket.CanCut() Then
                Me.hexPacket.Cut()
                bCut = True
            End If
        Catch
        End Try
        If (bCut And (Me.hexPacket.SelectionLength > 0)) Then
            Try
                Me.hexPacket.ByteProvider.DeleteBytes(Me.hexPacket.SelectionStart, Me.hexPacket.SelectionLength)
            Catch
            End Try
            Me.hexPacket.SelectionLength = 0
            Me.hexPacket.Refresh()
        End If
        Me.PrepareToolbar()
    End Sub
    '
    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Try
            If Me.hexPacket.CanCopy() Then Me.hexPacket.Copy()
        Catch
        End Try
        Me.PrepareToolbar()
    End Sub
    '
    Private Sub btnPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPaste.Click
        Try
            If Me.hexPacket.CanPaste() Then Me.hexPacket.Paste()
        Catch
        End Try
        Me.PrepareToolbar()
    End Sub
    '
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Deletes the selected range; a failing delete is ignored, but the selection is still
        ' cleared and the toolbar updated.
        Try
            Me.hexPacket.ByteProvider.DeleteBytes(Me.hexPacket.SelectionStart, Me.hexPacket.SelectionLength)
        Catch
        End Try
        Me.hexPacket.SelectionLength = 0
        Me.hexPacket.Refresh()
        Me.PrepareToolbar()
    End Sub
    '
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            Me.hexPacket.SelectionStart = 0
            Me.hexPacket.SelectionLength = Me.hexPacket.ByteProvider.Length
        Catch
        End Try
        Me.PrepareToolbar()
    End Sub
    '
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        ' Static keeps the last successful search text between calls, for F3.
        Static _findLast As String = ""
        Dim strFind As String = ""
        ' Event args are Nothing only on the F3 path; a toolbar click always prompts, offering the
        ' last text as its default.
        If ((e Is Nothing) And (_findLast <> "")) Then
            strFind = _findLast
        Else
            strFind = InputBox("Enter the text to find:", Application.ProductName, _findLast)
        End If
        If strFind <> "" Then
            Me._showWaitCursor(True)
            ' The text is searched as ASCII bytes, where characters outside ASCII become '?'. With
            ' a selection present the search starts one byte past its start, so a repeat moves
            ' beyond the current position.
            Dim iPos As Long = hexPacket.Find(Encoding.ASCII.GetBytes(strFind), hexPacket.SelectionStart + IIf(hexPacket.SelectionLength > 0, 1, 0))
            Me._showWaitCursor(False)
            ' A failed search clears the remembered text, so the next F3 asks for new text.
            If iPos = -1 Then
                System.Windows.Forms.MessageBox.Show("Cannot find """ & strFind & """", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                strFind = ""
            End If
        End If
        _findLast = strFind
    End Sub
    '
    Private Sub btnStripNulls_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStripNulls.Click
        ' E.g. raw bytes 45 00 10 00 become 45 10.
        Me._showWaitCursor(True)
        Me._Packet.Bytes.Clear()
        ' Rebuilt from the captured raw bytes, so edits made in the hex view are lost. Every
        ' other byte stays as it was.
        Me._Packet.Bytes.AddRange(Array.FindAll(Me.thisPacket.Raw, Function(b As Byte) b <> 0))
        Me.hexPacket.Refresh()
        Me.hexPacket.VScrollBarVisible = False
        Me.hexPacket.VScrollBarVisible = True
        ' Places the caret after the last byte and scrolls that last byte into view.
        Me.hexPacket.SelectionStart = Me.hexPacket.ByteProvider.Length
        Me.hexPacket.ScrollByteIntoView(Me.hexPacket.SelectionStart - 1)
        Me._showWaitCursor(False)
        ' Disabled after use; nothing in this form turns it back on.
        Me.btnStripNulls.Enabled = False
    End Sub
#End Region

End Class
