' Shows the properties of one thread in a process and lets the user change its priority level. The
' constructors resolve a window object or a process id to a Process, then search its Threads for
' the wanted thread id. Load fills the labels, showing "N/A" wherever a read throws, and closes
' the dialog if the process or thread is missing. A change in the priority combo sets its Tag
' flag, and Apply checks that flag before writing the level that priorityList holds at the
' selected index. OK runs Apply and then closes the dialog.
Imports System.Diagnostics

Public Class frmThreadProps
    Private _thisProcess As Process = Nothing
    Private _thisThread As ProcessThread = Nothing
    ''' <summary>
    ''' Filled in Load; if that read throws, it keeps the default value 0, which is
    ''' ThreadPriorityLevel.Normal, so the combo then selects index 3.
    ''' </summary>
    Private _thisPriority As ThreadPriorityLevel
    ''' <summary>
    ''' Each index matches the cboPriority item at the same position, holding its
    ''' ThreadPriorityLevel value. Reordering either list makes Apply set a different priority than
    ''' the one shown.
    ''' </summary>
    Private priorityList() As Integer = {ThreadPriorityLevel.TimeCritical, ThreadPriorityLevel.Highest, _
        ThreadPriorityLevel.AboveNormal, ThreadPriorityLevel.Normal, ThreadPriorityLevel.BelowNormal, ThreadPriorityLevel.Lowest, ThreadPriorityLevel.Idle}
    Sub New(ByVal objWindow As clsWindowObject)
        Me.New(objWindow.ProcessId, objWindow.ThreadId)
    End Sub
    Sub New(ByVal processId As Integer, ByVal threadId As Integer)
        ' An id with no running process gives Nothing, and Load then reports that the thread is
        ' not available.
        Me.New(_getProcessById(processId), threadId)
    End Sub
    Sub New(ByVal objProcess As Process, ByVal threadId As Integer)
        InitializeComponent()
        Me._thisProcess = objProcess
        If Not Me._thisProcess Is Nothing Then
            Dim objThread As ProcessThread = Nothing
            ' If no thread has the id, _thisThread stays Nothing and Load closes the dialog.
            For i As Integer = 0 To Me._thisProcess.Threads.Count - 1
                objThread = Me._thisProcess.Threads(i)
                If objThread.Id = threadId Then
                    Me._thisThread = objThread
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Any exception, such as an id with no running process, becomes Nothing.
    ''' </summary>
    Private Shared Function _getProcessById(ByVal processId As Integer) As Process
        Try
            Return Process.GetProcessById(processId)
        Catch
            Return Nothing
        End Try
    End Function
    Private Sub frmThreadProps_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'If no process object or thread object is found, then return.
        If Me._thisProcess Is Nothing Or Me._thisThread Is Nothing Then
            MessageBox.Show("Thread not available.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            ' Close does not end this handler, so Return keeps the code below from using the
            ' missing objects.
            Return
        End If
        Me.Text &= FormatHandle(Me._thisThread.Id)

        'Access Denied will be thrown when trying to read priority of
        'an idle process.
        Try
            Me._thisPriority = Me._thisThread.PriorityLevel
        Catch
            cboPriority.Enabled = False
        End Try
        txtAssembly.Text = Me._thisProcess.ProcessName
        ' FindIndex gives -1 when no level matches, which leaves nothing selected. Setting the
        ' index raises SelectedIndexChanged, which sets Tag to True and enables Apply, so the
        ' reset below and the final btnApply.Enabled = False must come after this line.
        cboPriority.SelectedIndex = Array.FindIndex(priorityList, AddressOf _searchArray)
        'If this flag is true, then priority was changed in this dialog.
        cboPriority.Tag = False
        linkThreadId.Text = FormatHandle(Me._thisThread.Id)
        lblProcessId2.Text = FormatHandle(Me._thisProcess.Id)
        lblThreadState2.Text = Me._thisThread.ThreadState.ToString
        ' WaitReason is only valid while the thread is waiting, so it is read only in that state.
        If Me._thisThread.ThreadState = ThreadState.Wait Then
            lblWaitReason2.Text = Me._thisThread.WaitReason.ToString
        End If
        ' All five values share one Try, so a failure on any read shows "N/A" in all of them, even
        ' those already filled.
        Try
            lblStartTime2.Text = Me._thisThread.StartTime.ToString
            lblCPUTime2.Text = Me._thisThread.UserProcessorTime.Add(Me._thisThread.PrivilegedProcessorTime).ToString
            lblUserTime2.Text = Me._thisThread.UserProcessorTime.ToString
            lblPrivilegedTime2.Text = Me._thisThread.PrivilegedProcessorTime.ToString
            lblElapsedTime2.Text = DateTime.Now.Subtract(Me._thisThread.StartTime).ToString
        Catch
            lblStartTime2.Text = "N/A"
            lblCPUTime2.Text = "N/A"
            lblUserTime2.Text = "N/A"
            lblPrivilegedTime2.Text = "N/A"
            lblElapsedTime2.Text = "N/A"
        End Try
        Try
            lblCurrentPriority2.Text = Me._thisThread.CurrentPriority.ToString
            lblBasePriority2.Text = Me._thisThread.BasePriority.ToString
            lblStartAddress2.Text = FormatHandle(Me._thisThread.StartAddress.ToInt32)
        Catch
            lblCurrentPriority2.Text = "N/A"
            lblBasePriority2.Text = "N/A"
            lblStartAddress2.Text = "N/A"
        End Try
        btnApply.Enabled = False
    End Sub
    ''' <summary>
    ''' Used as the FindIndex predicate, matching each priorityList entry against the level read in
    ''' Load.
    ''' </summary>
    Private Function _searchArray(ByVal intPriority As Integer) As Boolean
        If intPriority = Me._thisPriority Then Return True
        Return False
    End Function
    Private Sub _showWaitCursor(ByVal bShow As Boolean)
        If bShow Then
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If
    End Sub
    Private Sub cboPriority_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPriority.SelectedIndexChanged
        cboPriority.Tag = True
        btnApply.Enabled = True
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' PerformClick raises Click only while Apply is enabled, so OK writes nothing when the
        ' priority has not changed since the last Apply.
        btnApply.PerformClick()
        Me.Close()
    End Sub
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        If CBool(cboPriority.Tag) Then
            Try
                ' The selected index maps through priorityList; for example, index 1 sets Highest.
                Me._thisThread.PriorityLevel = Me.priorityList(cboPriority.SelectedIndex)
            Catch ex As Exception
                MessageBox.Show("Error: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' Tag stays True, so a later Apply after another change writes the new level again.
        btnApply.Enabled = False
    End Sub
    Private Sub btnProcessProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcessProps.Click
        Me._showWaitCursor(True)
        ' Show is modeless and returns at once, so the wait cursor covers only the construction of
        ' the new form.
        Dim objProcessProps As New frmProcessProps(Me._thisProcess)
        objProcessProps.Show(Me)
        objProcessProps = Nothing
        Me._showWaitCursor(False)
    End Sub
    Private Sub linkThreadId_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkThreadId.LinkClicked
        Me._showWaitCursor(True)
        Dim objThreadSpy As New frmProcessSpy(Nothing, Me._thisProcess, Me._thisThread)
        objThreadSpy.Show(Me)
        objThreadSpy = Nothing
        Me._showWaitCursor(False)
    End Sub
End Class
