Imports System.IO
Imports javaSpy

Public Class WMISpyTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own main form, WMI Spy and temporary folder. Dispose closes the forms,
    ''' kills any child and deletes the folder with its contents.
    ''' </summary>
    Private ReadOnly frm As frmWMISpy = OpenFromMenu(Of frmWMISpy)(CType(MainForm(), frmMain).mnuWMISpy)
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
    Private child As Diagnostics.Process

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        If child IsNot Nothing AndAlso Not child.HasExited Then child.Kill()
        Directory.Delete(folder, True)
    End Sub

    Private ReadOnly Property Page As frmWMISpyQuery
        Get
            ' The query controls live on frmWMISpyQuery, which is reached through the spy's
            ' queryPage.
            Return frm.queryPage
        End Get
    End Property

    Private Sub Connect()
        frm.btnConnect.PerformClick()
        ' Namespace nodes are keyed by full path, so CIMV2 is found as "root\CIMV2" under "root".
        frm.tvNamespaces.SelectedNode = frm.tvNamespaces.Nodes("root").Nodes("root\CIMV2")
    End Sub

    ''' <summary>Runs a query from the page and waits for it to end.</summary>
    Private Sub RunQuery(ByVal query As String)
        Page.txtQuery.Text = query
        Page.btnQuery.PerformClick()
        ' The spy's busy flag clears when a query ends, whether it succeeded or not.
        Assert.True(WaitFor(Function() Not frm._isBusy()))
    End Sub

    ''' <summary>Starts a process whose name is its own: sleep, under another name.</summary>
    Private Sub StartChild()
        ' A copy of sleep under a unique name lets a query on Name match this process alone.
        Dim sleeper As String = Path.Combine(folder, "wmisleeper")
        File.Copy("/bin/sleep", sleeper)
        ' chmod makes the copy executable before it is started.
        Diagnostics.Process.Start("chmod", "+x " & sleeper).WaitForExit()
        child = Diagnostics.Process.Start(sleeper, "60")
    End Sub

    <Fact>
    Public Sub ConnectListsNamespacesAndClasses()
        Connect()
        Assert.Equal("Connected to this machine", frm.lblInfo.Text)
        Assert.Equal("CIMV2", frm.tvNamespaces.SelectedNode.Text)
        Assert.Equal({"Win32_OperatingSystem", "Win32_Process"}, frm.lvClasses.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub QueryListsTheStartedProcess()
        StartChild()
        Connect()
        RunQuery("SELECT Name, ProcessId FROM Win32_Process WHERE Name = 'wmisleeper'")
        Assert.Equal("1 object(s) found", frm.lblInfo.Text)
        Assert.Equal({"Name", "ProcessId"}, Page.dataQuery.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
        ' One object yields two grid rows, so the grid holds one row beyond the results.
        Assert.Equal(2, Page.dataQuery.RowCount)
        Assert.Equal({"wmisleeper", child.Id.ToString}, Page.dataQuery.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value.ToString))
        ' Once the query has ended, the connection controls are enabled again and the cancel link
        ' is hidden.
        Assert.True(frm.grpConnection.Enabled And frm.tvNamespaces.Enabled And frm.lvClasses.Enabled)
        Assert.False(frm.lblCancel.Visible)

        Page.dataQuery.CurrentCell = Page.dataQuery.Rows(0).Cells(0)
        Page.mnuCopy.PerformClick()
        ' Copy takes the current cell's whole row, with its cells joined by tabs.
        Assert.Equal("wmisleeper" & vbTab & child.Id, Clipboard.GetText)

        Dim csv As String = Path.Combine(folder, "result.csv")
        DialogsOf(Sub() Page.mnuExport.PerformClick(), answer:=ChooseFile(Page.exportFile, csv))
        ' The CSV header is written bare, while every value is quoted.
        Assert.Equal({"Name,ProcessId", """wmisleeper"",""" & child.Id & """"}, File.ReadAllLines(csv))

        Dim shown As String = Nothing
        ' DataGridViewCellEventArgs takes the column first, so this double-clicks the ProcessId
        ' cell of row 0. The edit dialog opens modally, and the answer reads it and cancels it.
        DialogsOf(Sub() Raise(Page.dataQuery, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0)),
                  answer:=Sub(box)
                              Dim edit As frmEditDialog = CType(box, frmEditDialog)
                              shown = edit.Text & "|" & edit.txtEdit.Text & "|" & edit.btnSave.Enabled
                              edit.btnCancel.PerformClick()
                          End Sub)
        ' Result cells open read-only, with Save disabled.
        Assert.Equal("Edit Cell  [read-only]|" & child.Id & "|False", shown)
    End Sub

    <Fact>
    Public Sub QueriesAreRefusedUntilTheyCanRun()
        Page.txtQuery.Text = "SELECT * FROM Win32_OperatingSystem"
        Page.btnQuery.PerformClick()
        ' Before connecting, a query only sets the status.
        Assert.Equal("Not connected", frm.lblInfo.Text)
        Connect()
        Page.txtQuery.Text = " "
        Assert.Equal({"Enter the query."}, DialogsOf(Sub() Page.btnQuery.PerformClick()))
        RunQuery("SELECT * FROM Win32_NoSuchClass")
        ' An invalid class ends the query with the WMI error code in the status.
        Assert.Equal("Error: InvalidClass", frm.lblInfo.Text)
    End Sub

    <Fact>
    Public Sub CancelStopsARunningQuery()
        Connect()
        Page.txtQuery.Text = "SELECT * FROM Win32_Process"
        Page.btnQuery.PerformClick()
        Assert.True(frm.lblCancel.Visible)
        ' Cancel is requested while the query is still running, as the visible link shows.
        frm.lblCancel.PerformClick()
        ' Until the cancelled query has ended, another is refused.
        Assert.Equal({"Only one query allowed at a time. Please cancel your previous query."}, DialogsOf(Sub() Page.btnQuery.PerformClick()))
        Assert.True(WaitFor(Function() Not frm._isBusy()))
        Assert.Equal("Query cancelled", frm.lblInfo.Text)
        Assert.Equal(0, Page.dataQuery.ColumnCount)
    End Sub

    <Fact>
    Public Sub ARemoteHostFails()
        frm.radRemote.Checked = True
        frm.txtHost.Text = "remote-host.invalid"
        Dim texts As List(Of String) = DialogsOf(Sub() frm.btnConnect.PerformClick())
        ' A connection error shows one message box and leaves the status at Not connected.
        Assert.StartsWith("Error: The RPC server is unavailable.", texts.Single)
        Assert.Equal("Not connected", frm.lblInfo.Text)
        Assert.Equal(0, frm.tvNamespaces.Nodes.Count)
    End Sub
End Class
