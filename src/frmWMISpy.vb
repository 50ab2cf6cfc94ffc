Imports System.Management

''' <summary>
''' Connects to WMI on this machine or a remote host, lists its namespaces and the classes of the
''' selected one, and runs queries from the frmWMISpyQuery page on its tab, in the background.
''' </summary>
Public Class frmWMISpy

    Private _host As String = Nothing
    Private _options As ConnectionOptions = Nothing
    ''' <summary>Set while a query runs; its objects arrive on a WMI thread.</summary>
    Private _observer As ManagementOperationObserver = Nothing
    Private _cancelled As Boolean = False
    Private _objects As Integer = 0
    Friend WithEvents queryPage As frmWMISpyQuery

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The query page is a form of its own that sits on the tab.
        queryPage = New frmWMISpyQuery(Me) With {.TopLevel = False, .Dock = DockStyle.Fill, .Visible = True}
        pageQuery.Controls.Add(queryPage)
    End Sub

    Friend Function _isConnected() As Boolean
        Return _host IsNot Nothing
    End Function

    Friend Function _isBusy() As Boolean
        Return _observer IsNot Nothing
    End Function

    Friend Sub _showWaitCursor(ByVal bShow As Boolean)
        If bShow Then
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If
    End Sub

    ''' <summary>The scope of a namespace on the connected host.</summary>
    Private Function _scope(ByVal namespacePath As String) As ManagementScope
        Return New ManagementScope("\\" & _host & "\" & namespacePath, _options)
    End Function

    ''' <summary>Adds the namespaces below a namespace's node, keyed by their paths.</summary>
    Private Sub _addNamespaces(ByVal node As TreeNode)
        For Each ns As ManagementBaseObject In New ManagementObjectSearcher(_scope(node.Name), New ObjectQuery("SELECT * FROM __NAMESPACE")).Get()
            _addNamespaces(node.Nodes.Add(node.Name & "\" & CStr(ns("Name")), CStr(ns("Name"))))
        Next
    End Sub

    Private Sub radRemote_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radRemote.CheckedChanged
        grpRemote.Enabled = radRemote.Checked
    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        _showWaitCursor(True)
        tvNamespaces.Nodes.Clear()
        lvClasses.Items.Clear()
        _host = Nothing
        Dim host As String = If(radRemote.Checked, txtHost.Text.Trim, ".")
        Dim options As New ConnectionOptions
        If radRemote.Checked AndAlso txtUser.Text <> "" Then
            options.Username = txtUser.Text
            options.Password = txtPassword.Text
        End If
        Try
            Call New ManagementScope("\\" & host & "\root", options).Connect()
            _host = host
            _options = options
            Dim root As TreeNode = tvNamespaces.Nodes.Add("root", "root")
            _addNamespaces(root)
            root.ExpandAll()
            lblInfo.Text = "Connected to " & If(radRemote.Checked, host, "this machine")
        Catch ex As Exception
            lblInfo.Text = "Not connected"
            MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        _showWaitCursor(False)
    End Sub

    Private Sub tvNamespaces_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvNamespaces.AfterSelect
        lvClasses.Items.Clear()
        Try
            For Each cls As ManagementBaseObject In New ManagementObjectSearcher(_scope(e.Node.Name), New ObjectQuery("SELECT * FROM meta_class")).Get()
                lvClasses.Items.Add(CStr(cls("__CLASS")))
            Next
        Catch ex As Exception
            lblInfo.Text = "Error: " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Runs the query in the selected namespace (root\CIMV2 when none is selected). Each object
    ''' becomes a row of the page's grid, each of its properties a column.
    ''' </summary>
    Friend Sub WMI_Query(ByVal query As String)
        _cancelled = False
        _objects = 0
        _observer = New ManagementOperationObserver
        AddHandler _observer.ObjectReady, AddressOf _objectReady
        AddHandler _observer.Completed, AddressOf _completed
        Dim namespacePath As String = If(tvNamespaces.SelectedNode Is Nothing, "root\CIMV2", tvNamespaces.SelectedNode.Name)
        Call New ManagementObjectSearcher(_scope(namespacePath), New ObjectQuery(query)).Get(_observer)
    End Sub

    Private Sub _objectReady(ByVal sender As Object, ByVal e As ObjectReadyEventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New ObjectReadyEventHandler(AddressOf _objectReady), sender, e)
            Return
        End If
        If _cancelled Then Return
        Dim grid As DataGridView = queryPage.dataQuery
        For Each prop As PropertyData In e.NewObject.Properties
            If Not grid.Columns.Contains(prop.Name) Then grid.Columns.Add(prop.Name, prop.Name)
        Next
        Dim row As DataGridViewRow = grid.Rows(grid.Rows.Add())
        For Each prop As PropertyData In e.NewObject.Properties
            row.Cells(prop.Name).Value = prop.Value
        Next
        _objects += 1
    End Sub

    ''' <summary>Ends the query and gives back the controls that the query page disabled.</summary>
    Private Sub _completed(ByVal sender As Object, ByVal e As CompletedEventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New CompletedEventHandler(AddressOf _completed), sender, e)
            Return
        End If
        _observer = Nothing
        If _cancelled Then
            lblInfo.Text = "Query cancelled"
        ElseIf e.Status = ManagementStatus.NoError Then
            lblInfo.Text = _objects.ToString("###,##0") & " object(s) found"
        Else
            lblInfo.Text = "Error: " & e.Status.ToString
        End If
        lblCancel.Visible = False
        lblInfo.Spring = True
        grpConnection.Enabled = True
        grpRemote.Enabled = radRemote.Checked
        tvNamespaces.Enabled = True
        lvClasses.Enabled = True
        _showWaitCursor(False)
    End Sub

    Private Sub lblCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCancel.Click
        If _observer IsNot Nothing Then
            _cancelled = True
            _observer.Cancel()
        End If
    End Sub
End Class
