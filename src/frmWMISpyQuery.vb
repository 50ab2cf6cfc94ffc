' Hosts one WMI query tab inside the parent frmWMISpy form. The query box and button check the
' input, lock the host's connection, namespace and class controls, clear the grid and pass the
' query text to the host's WMI_Query. The host holds the connected and busy state that those
' checks read. The result grid lets the user copy the current row as tab-separated text, export
' all rows to a quoted CSV file, or view one cell read-only in clsEditDialog.
Imports System.Windows.Forms.DataGridView
Imports System.IO

Public Class frmWMISpyQuery

    ''' <summary>
    ''' Parent form used for the connection and busy checks, the wait cursor, status text and
    ''' starting queries; the query and export handlers dereference it, so the constructor's
    ''' argument must not be Nothing.
    ''' </summary>
    Private _host As frmWMISpy = Nothing

    Sub New(ByVal thisHost As frmWMISpy)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' store a reference to the parent
        _host = thisHost

    End Sub

    ''' <summary>
    ''' Reads and writes the caption of the TabPage that contains this control, so it works only
    ''' after the control has been placed in a TabPage; any other parent makes the cast or the Text
    ''' access throw.
    ''' </summary>
    Property TabText() As String
        Get
            Return CType(Me.Parent, TabPage).Text
        End Get

        Set(ByVal txt As String)
            CType(Me.Parent, TabPage).Text = txt
        End Set
    End Property

    ''' <summary>
    ''' Checks run in this order: connected, non-blank query, no query already running. Only when
    ''' all three pass are the host's connection, remote, namespace and class controls disabled and
    ''' the grid cleared before WMI_Query starts; this handler does not re-enable them.
    ''' </summary>
    Private Sub btnQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuery.Click

        If _host._isConnected() Then
            If txtQuery.Text.Trim() <> "" Then
                If Not _host._isBusy() Then
                    _host._showWaitCursor(True)
                    _host.grpConnection.Enabled = False
                    _host.grpRemote.Enabled = False
                    _host.tvNamespaces.Enabled = False
                    _host.lvClasses.Enabled = False

                    ' Clearing the columns as well as the rows lets a query with a different
                    ' property list start from an empty grid instead of keeping the previous
                    ' result's layout.
                    Me.dataQuery.Columns.Clear()
                    Me.dataQuery.Rows.Clear()

                    _host.lblInfo.Text = "Executing query..."
                    _host.lblCancel.Visible = True
                    _host.lblInfo.Spring = False

                    _host.WMI_Query(txtQuery.Text)
                Else
                    MessageBox.Show("Only one query allowed at a time. Please cancel your previous query.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                MessageBox.Show("Enter the query.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtQuery.SelectAll()
                txtQuery.Focus()
            End If
        Else
            _host.lblInfo.Text = "Not connected"
        End If

    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click

        ' copy selected row to clipboard

        If dataQuery.CurrentRow IsNot Nothing Then
            If dataQuery.RowCount > 1 Then
                Try
                    Dim str As String = ""
                    ' Builds one tab-separated line in which a Nothing cell adds an empty field,
                    ' so later values keep their position: cells "a", Nothing, "c" give a, tab,
                    ' tab, c.
                    For i As Integer = 0 To dataQuery.CurrentRow.Cells.Count - 1
                        If dataQuery.CurrentRow.Cells(i).Value IsNot Nothing Then str &= dataQuery.CurrentRow.Cells(i).Value.ToString()
                        If i < dataQuery.CurrentRow.Cells.Count - 1 Then str &= vbTab
                    Next
                    Clipboard.SetText(str, TextDataFormat.Text)
                Catch
                    ' catch any clipboard errors in the event the copy failed or was empty
                End Try
            End If
        End If

    End Sub

    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click

        ' export the query results to a CSV file
        Try
            ' The outer Try silently swallows failures from the dialog itself, while errors
            ' writing the file are caught and reported by the inner Try.
            If exportFile.ShowDialog() = DialogResult.OK AndAlso exportFile.FileName <> "" Then
                _host._showWaitCursor(True)
                Dim export As StreamWriter = Nothing
                Try
                    export = New StreamWriter(exportFile.FileName)
                    Dim str As String

                    ' do the columns

                    str = ""
                    For i As Integer = 0 To Me.dataQuery.ColumnCount - 1
                        ' Header names are joined with commas but, unlike the values below, are
                        ' not quoted.
                        str += Me.dataQuery.Columns(i).HeaderText + IIf(i < Me.dataQuery.ColumnCount - 1, ",", "")
                    Next
                    export.WriteLine(str)

                    ' do the values

                    For row As Integer = 0 To Me.dataQuery.RowCount - 2 ' -1 for new row, -1 for ordinal
                        str = ""
                        For col As Integer = 0 To Me.dataQuery.Rows(row).Cells.Count - 1
                            ' A Nothing cell writes nothing before its comma, so it leaves an
                            ' empty field; a value He said "hi" is written as "He said ""hi""".
                            If Me.dataQuery.Rows(row).Cells(col).Value IsNot Nothing Then
                                ' quote all values so that commas don't shift the columns;
                                ' quotes inside a value are doubled
                                str += """" & Me.dataQuery.Rows(row).Cells(col).Value.ToString().Replace("""", """""") & """"
                            End If
                            If col < Me.dataQuery.Rows(row).Cells.Count - 1 Then str += ","
                        Next
                        export.WriteLine(str)
                    Next

                    ' Close flushes the buffered text to the file; when an exception occurs the
                    ' writer is disposed in the Catch instead, so the file handle is released on
                    ' both paths.
                    export.Close()
                Catch ex As Exception
                    If export IsNot Nothing Then export.Dispose()
                    MessageBox.Show("Error: " + ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
                ' Runs after both a successful export and a reported error, so the wait cursor set
                ' before opening the file is turned off in either case.
                _host._showWaitCursor(False)
            End If
        Catch
        End Try

    End Sub

    Private Sub txtQuery_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQuery.KeyDown
        ' on enter key, trigger search
        If e.KeyCode = Keys.Enter Then
            ' PerformClick sends Enter through the same validation and busy checks as a mouse
            ' click on the button.
            btnQuery.PerformClick()
        End If
    End Sub

    Private Sub dataQuery_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dataQuery.CellDoubleClick
        ' on double-click, if cell isn't empty, show in dialog
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            Dim v As Object = Me.dataQuery.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If v IsNot Nothing Then
                ' The dialog opens with ReadOnly set, so it only displays the cell's text; an
                ' empty cell gets a Beep instead.
                Dim d As New clsEditDialog(Me)
                d.ReadOnly = True
                d.InputText = v.ToString()
                d.Show("Edit Cell  [read-only]")
                d = Nothing
            Else
                Beep()
            End If
        End If
    End Sub
End Class
