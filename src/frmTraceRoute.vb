' Runs a route trace to a host typed by the user, or passed to the constructor, and lists each hop
' in a list view. The trace button checks the input, locks the input controls, clears the list and
' hop counter, then starts traceRt. Each RouteNodeFound event appends a row with hop number,
' address, reverse-DNS name and round-trip time. Done unlocks the controls and shows the row
' count. A context menu copies the selected row as tab-separated text.
Imports System.Net
Imports System.Net.NetworkInformation

Public Class frmTraceRoute
    ''' <summary>
    ''' Set once by the constructor and read only by Load.
    ''' </summary>
    Private ReadOnly inputText As String = ""

    Public Sub New(Optional ByVal HostNameOrIP As String = "")
        MyBase.New()
        InitializeComponent()
        inputText = HostNameOrIP
    End Sub

    Private Sub frmTraceRoute_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtIP.Text = inputText
    End Sub

    Private Sub frmTraceRoute_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtIP.Focus()
        ' Load has already copied inputText into the box, so a host passed to the constructor
        ' starts a trace without user action.
        If txtIP.Text <> "" Then
            btnTraceRoute.PerformClick()
        End If
    End Sub

    Private Sub txtIP_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIP.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            btnTraceRoute.PerformClick()
        End If
    End Sub

    Private Sub btnTraceRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTraceRoute.Click
        If txtIP.Text.Trim = "" Then
            MessageBox.Show("Please enter the ip or hostname to trace.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtIP.Focus()
            Exit Sub
        End If

        ' These stay disabled until traceRt raises Done, or until Trace throws below.
        txtIP.Enabled = False
        btnTraceRoute.Enabled = False
        lvTraceRoute.Items.Clear()
        ' Restarts hop numbering at 1 for each new trace.
        lastHop = 0
        lblStatus.Text = "Tracing route to " & txtIP.Text & "..."

        Try
            traceRt.HostNameOrAddress = txtIP.Text
            traceRt.Trace()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtIP.Enabled = True
            btnTraceRoute.Enabled = True
            lblStatus.Text = "Ready"
        End Try
    End Sub

    ''' <summary>
    ''' Rows added in the current trace; the next row's hop number is lastHop + 1, so after 3 rows
    ''' the next reads "4".
    ''' </summary>
    Private lastHop As Integer = 0
    Private Sub traceRt_RouteNodeFound(ByVal sender As Object, ByVal e As ctrlTraceRoute.RouteNodeFoundEventArgs) Handles traceRt.RouteNodeFound
        Dim li As ListViewItem = lvTraceRoute.Items.Add((lastHop + 1).ToString)
        li.SubItems.Add(e.Node.Address.ToString)
        ' A failed reverse lookup still adds an empty cell, so every row keeps four columns.
        Try
            Dim hostInf As IPHostEntry = Dns.GetHostEntry(e.Node.Address.ToString)
            li.SubItems.Add(hostInf.HostName)
        Catch
            li.SubItems.Add("")
        End Try
        ' Any hop whose status is not Success shows "*" instead of a time.
        li.SubItems.Add(IIf(e.Node.Status = IPStatus.Success, e.Node.RoundTripTime.ToString & " ms", "*"))
        lastHop += 1
    End Sub

    Private Sub traceRt_Done(ByVal sender As Object, ByVal e As EventArgs) Handles traceRt.Done
        txtIP.Enabled = True
        btnTraceRoute.Enabled = True
        lblStatus.Text = String.Format("Ready; found {0} node(s)", lvTraceRoute.Items.Count)
    End Sub

    Private Sub mnuPopupCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupCopy.Click
        If lvTraceRoute.SelectedItems.Count > 0 Then
            Try
                Dim cbText As String = lvTraceRoute.SelectedItems(0).Text & vbTab
                ' Joins all columns with tabs between them and no trailing tab, e.g. "1", address,
                ' name, "5 ms".
                For i As Integer = 1 To lvTraceRoute.SelectedItems(0).SubItems.Count - 1
                    cbText &= lvTraceRoute.SelectedItems(0).SubItems(i).Text
                    If i < lvTraceRoute.SelectedItems(0).SubItems.Count - 1 Then cbText &= vbTab
                Next
                Clipboard.SetText(cbText, TextDataFormat.Text)
            Catch
            End Try
        End If
    End Sub
End Class
