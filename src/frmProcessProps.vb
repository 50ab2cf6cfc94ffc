Option Explicit On

Imports System.ComponentModel

Public Class frmProcessProps

    ' Private Member Variables
    Private _thisProcess As Process = Nothing
    Private _thisPriority As ProcessPriorityClass
    ''' <summary>
    ''' Order must match the cboPriority items, because a combo index is used directly as an index
    ''' here.
    ''' </summary>
    Private priorityList As Integer() = {ProcessPriorityClass.RealTime, ProcessPriorityClass.High, _
        ProcessPriorityClass.AboveNormal, ProcessPriorityClass.Normal, ProcessPriorityClass.BelowNormal, ProcessPriorityClass.Idle}

    ' Constructors
    Public Sub New(ByVal objWindow As clsWindowObject)
        Me.New(objWindow.ProcessId)
    End Sub
    Public Sub New(ByVal processId As Integer)
        Me.New(_getProcessById(processId))
    End Sub
    Public Sub New(ByVal objProcess As Process)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _thisProcess = objProcess

    End Sub

    ' Get process by Id
    Private Shared Function _getProcessById(ByVal processId As Integer) As Process
        Try
            ' Throws when no process has this id (for example, one that already exited); Nothing
            ' lets Load show the warning instead.
            Return Process.GetProcessById(processId)
        Catch
            Return Nothing
        End Try
    End Function

    ' Search array function
    Private Function _searchArray(ByVal intPriority As Integer) As Boolean

        ' Predicate for Array.FindIndex in Load. If reading PriorityClass failed, _thisPriority
        ' keeps its default of 0, nothing matches, and the combo is left with no selection (index
        ' -1).
        If intPriority = _thisPriority Then
            Return True
        Else
            Return False
        End If

    End Function

    ' Display wait cursor
    Private Sub _showWaitCursor(ByVal bShow As Boolean)

        If bShow = True Then
            ' Set cursor as hourglass
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            ' Set cursor as default arrow
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If

    End Sub

    ' Load the form
    Private Sub frmProcessProps_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Security Checks
        If _thisProcess Is Nothing Then
            ' Close inside Load still runs the rest of the handler, so Exit Sub is needed before
            ' _thisProcess is used.
            MessageBox.Show("Process not available.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Exit Sub
        End If

        ' Set form caption
        Me.Text &= modMain.FormatHandle(_thisProcess.Id)

        Try

            ' Reading the priority class can throw for processes this account may not open; the
            ' combo is then disabled so no change can be applied.
            _thisPriority = _thisProcess.PriorityClass

        Catch
            Me.cboPriority.Enabled = False
        End Try

        ' Set assembly
        Me.txtAssembly.Text = _thisProcess.ProcessName

        ' Set Priority List Index
        Me.cboPriority.SelectedIndex = Array.FindIndex(priorityList, AddressOf _searchArray)

        ' Set default tag for combo
        Me.cboPriority.Tag = False

        ' Set process handle with hyperlink
        linkProcessId.Text = modMain.FormatHandle(_thisProcess.Id)

        ' Set misc fields

        Try
            Me.lblPriorityBase2.Text = _thisProcess.BasePriority.ToString()
            Me.lblThreads2.Text = _thisProcess.Threads.Count.ToString("###,##0")
        Catch
            Me.lblPriorityBase2.Text = "N/A"
            Me.lblThreads2.Text = "N/A"
        End Try


        ' Set time related fields
        Try
            ' One failure in this block replaces all of these labels with "N/A" and disables
            ' Unload and Terminate.
            Me.lblModules2.Text = _thisProcess.Modules.Count.ToString("###,##0")
            Me.lblHandles2.Text = _thisProcess.HandleCount.ToString("###,##0")
            Me.lblStartTime2.Text = _thisProcess.StartTime.ToString()
            ' CPU time is user plus privileged time, e.g. 1.5 s + 0.5 s shows as 00:00:02.
            Me.lblCPUTime2.Text = _thisProcess.UserProcessorTime.Add(_thisProcess.PrivilegedProcessorTime).ToString()
            Me.lblUserTime2.Text = _thisProcess.UserProcessorTime.ToString()
            Me.lblPrivilegedTime2.Text = _thisProcess.PrivilegedProcessorTime.ToString()
            Me.lblElapsedTime2.Text = DateTime.Now.Subtract(_thisProcess.StartTime).ToString()
        Catch
            Me.lblModules2.Text = "N/A"
            Me.lblHandles2.Text = "N/A"
            Me.lblStartTime2.Text = "N/A"
            Me.lblCPUTime2.Text = "N/A"
            Me.lblUserTime2.Text = "N/A"
            Me.lblPrivilegedTime2.Text = "N/A"
            Me.lblElapsedTime2.Text = "N/A"
            Me.btnUnload.Enabled = False
            Me.btnTerminate.Enabled = False
        End Try


        ' Set memory related fields

        Me.lblVirtualSize2.Text = _thisProcess.VirtualMemorySize64.ToString("###,000") & " bytes"
        ' "###,000" always shows at least three digits: 5 gives "005", 1234567 gives "1,234,567".
        Me.lblPeakVirtualSize2.Text = _thisProcess.PeakVirtualMemorySize64.ToString("###,000") & " bytes"
        Me.lblWorkingSet2.Text = _thisProcess.WorkingSet64.ToString("###,000") & " bytes"
        Me.lblPeakWorkingSet2.Text = _thisProcess.PeakWorkingSet64.ToString("###,000") & " bytes"
        Me.lblPagedPoolSize2.Text = _thisProcess.PagedSystemMemorySize64.ToString("###,000") & " bytes"
        Me.lblNonpagedPoolSize2.Text = _thisProcess.NonpagedSystemMemorySize64.ToString("###,000") & " bytes"
        Me.lblPrivateSize2.Text = _thisProcess.PrivateMemorySize64.ToString("###,000") & " bytes"

        ' Set Module list
        Try

			' Any exception disables the whole list; items added before the failure stay in it.
			For Each procModule As ProcessModule In _thisProcess.Modules

				With Me.lvModules.Items.Add(procModule.ModuleName)
					.SubItems.Add(procModule.ModuleMemorySize.ToString() & " B")
					.SubItems.Add(procModule.EntryPointAddress.ToString("x8"))
                    .ToolTipText = procModule.FileName
                    ' The ProcessModule is kept so the double-click handler can show its version
                    ' details.
                    .Tag = procModule

                    ' Select main module
					If procModule.ModuleName = _thisProcess.MainModule.ModuleName Then
						.Selected = True
					End If

				End With

			Next
		Catch
			Me.lvModules.Enabled = False
		End Try

        ' Set file info
        Try
            Me.txtFileInfo.Text = _thisProcess.MainModule.FileVersionInfo.ToString()
        Catch
            Me.txtFileInfo.Enabled = False
        End Try

        ' Disable Apply button
        Me.btnApply.Enabled = False

    End Sub

    ' Show systeminfo of double-clicked module
    Private Sub lvModules_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvModules.DoubleClick

        ' Uses the current mouse position, so the message appears only when the double-clicked row
        ' is the selected one.
        Dim hi As ListViewHitTestInfo = lvModules.HitTest(lvModules.PointToClient(Control.MousePosition))

        ' Show file information if an item is selected
        If lvModules.SelectedItems.Count > 0 AndAlso lvModules.SelectedItems(0).Equals(hi.Item) Then
            ' Tag is Object, so these members are resolved late-bound on the stored ProcessModule.
            MessageBox.Show(hi.Item.Tag.FileVersionInfo.ToString(), CStr(hi.Item.Tag.ModuleName), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ' Priority is changed
    Private Sub cboPriority_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPriority.SelectedIndexChanged

        ' This also fires when Load sets SelectedIndex, so Load resets Tag to False and disables
        ' Apply afterwards; only a user change should mark the priority as dirty.
        cboPriority.Tag = True
        btnApply.Enabled = True

    End Sub

    ' Cancel button clicked
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Close form
        Me.Close()

    End Sub

    ' OK button clicked
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' Save and close form
        btnApply.PerformClick()
        ' Apply changes the priority only if the combo Tag was set by a selection change.
        Me.Close()

    End Sub

    ' Apply button clicked
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        ' Set priority changes
        If CBool(cboPriority.Tag) = True Then

            Try

                ' Casts the stored number back to the enum; an index outside 0..5 would throw
                ' here.
                _thisProcess.PriorityClass = CType(priorityList(cboPriority.SelectedIndex), ProcessPriorityClass)

            Catch ex As Exception
                MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

        ' Disable Apply button
        btnApply.Enabled = False

    End Sub

    ' Unload button clicked
    Private Sub btnUnload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUnload.Click

        ' Ask confirmation if actor really wants to do it
        Dim dr As DialogResult = MessageBox.Show("Are you sure you want to unload the main window?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' If not then exit, else proceed
        If dr = DialogResult.No Then
            Exit Sub
        End If

        ' Close main window
        If _thisProcess.CloseMainWindow() Then
            ' CloseMainWindow only asks the window to close; the process may keep running.
            Me.Close()
        Else
            MessageBox.Show("Failure!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ' Terminate button clicked
    Private Sub btnTerminate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTerminate.Click

        ' Ask confirmation if actor really wants to do it
        Dim dr As DialogResult = MessageBox.Show("Are you sure you want to terminate this process?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' If not then exit, else proceed
        If dr = DialogResult.No Then
            Exit Sub
        End If


        ' Terminate process
        Try
            _thisProcess.Kill()
            Me.Close()

        Catch ex As Exception
            MessageBox.Show("Failure!" & vbCrLf & vbCrLf & "Reason: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ' ProcessId link clicked
    Private Sub linkProcessId_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkProcessId.LinkClicked

        _showWaitCursor(True)
		' The new window shares this Process object and is owned by this form.
		Dim objProcessSpy As New frmProcessSpy(Nothing, _thisProcess, Nothing)
		objProcessSpy.Show(Me)
        ' Clearing the local reference leaves the shown window open.
        objProcessSpy = Nothing
        _showWaitCursor(False)

    End Sub

End Class
