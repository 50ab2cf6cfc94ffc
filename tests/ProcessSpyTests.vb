Imports javaSpy

Public Class ProcessSpyTests
    Implements IDisposable

    Private ReadOnly main As frmMain = CType(MainForm(), frmMain)
    ''' <summary>
    ''' Each test starts its own sleep process to inspect; Dispose kills it unless the test has
    ''' already ended it.
    ''' </summary>
    Private ReadOnly child As Diagnostics.Process = Diagnostics.Process.Start("sleep", "60")

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        If Not child.HasExited Then child.Kill()
    End Sub

    Private Function OpenSpy() As frmProcessSpy
        Return OpenFromMenu(Of frmProcessSpy)(main.mnuProcessSpy)
    End Function

    ''' <summary>Opens the properties of the child process from its node in Process Spy.</summary>
    Private Function ChildProperties(ByVal spy As frmProcessSpy) As frmProcessProps
        ' Top-level nodes are keyed by process id strings.
        spy.tvSpy.SelectedNode = spy.tvSpy.Nodes(child.Id.ToString)
        spy.mnuProcessProps.PerformClick()
        ' Last picks the newest properties form if earlier ones are still open.
        Return Application.OpenForms.OfType(Of frmProcessProps).Last
    End Function

    <Fact>
    Public Sub ListsProcessesThreadsAndTheProgramsWindows()
        Dim spy As frmProcessSpy = OpenSpy()
        Dim own As TreeNode = spy.tvSpy.Nodes(Diagnostics.Process.GetCurrentProcess.Id.ToString)
        ' The UI thread is the one child of the program's own process node that holds the main
        ' window's node, which is keyed by its handle.
        Dim uiThread As TreeNode = own.Nodes.Cast(Of TreeNode).Single(Function(t) t.Nodes.ContainsKey(main.Handle.ToInt32.ToString))
        ' A thread node is named by its thread id, and its text ends with the third word of the
        ' process node's text.
        Assert.Equal("Thread " & FormatHandle(CInt(uiThread.Name)) & " " & own.Text.Split(" "c)(2), uiThread.Text)
        Assert.Contains("""javaSpy"" frmMain", uiThread.Nodes(main.Handle.ToInt32.ToString).Text)
        Assert.Equal("Process " & FormatHandle(child.Id) & " sleep", spy.tvSpy.Nodes(child.Id.ToString).Text)

        Dim nodes As TreeNode() = AllNodes(spy.tvSpy.Nodes).ToArray
        ' State image 3 marks thread nodes and images 0 and 1 mark windows; the status line must
        ' report the same counts.
        Dim threads As Integer = nodes.Count(Function(n) n.StateImageIndex = 3)
        Dim windows As Integer = nodes.Count(Function(n) n.StateImageIndex < 2)
        Assert.Equal(spy.tvSpy.Nodes.Count & " processes; " & threads & " threads; " & windows & " windows", spy.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub FindSelectsAWindow()
        Dim spy As frmProcessSpy = OpenSpy()
        ' The prompt gets the main window's quoted text and class, and the match must be that
        ' window's node.
        Assert.Equal({"Enter the text to find:"}, DialogsOf(Sub() spy.lblFind.PerformClick(), """javaSpy"" frmMain"))
        Assert.Equal(main.Handle.ToInt32.ToString, spy.tvSpy.SelectedNode.Name)
    End Sub

    <Fact>
    Public Sub ProcessPropertiesShowAndSetTheChild()
        Dim props As frmProcessProps = ChildProperties(OpenSpy())
        Assert.Equal("sleep", props.txtAssembly.Text)
        Assert.Equal("Normal", props.cboPriority.Text)
        ' The sleep child is expected to run a single thread.
        Assert.Equal("1", props.lblThreads2.Text)
        Assert.True(props.lvModules.Items.Count > 0)
        Assert.EndsWith(" bytes", props.lblWorkingSet2.Text)
        ' The protected OnLinkClicked is raised as a click on the process id link would raise it,
        ' which selects the child in a Process Spy.
        Raise(props.linkProcessId, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(props.linkProcessId.Links(0)))
        Assert.Equal(child.Id.ToString, Application.OpenForms.OfType(Of frmProcessSpy).Last.tvSpy.SelectedNode.Name)

        props.cboPriority.Text = "Below Normal"
        Click(props.btnApply)
        ' The new priority is read back through GetProcessById from the running child.
        Assert.Equal(ProcessPriorityClass.BelowNormal, Diagnostics.Process.GetProcessById(child.Id).PriorityClass)

        ' Both confirmations are answered Yes, and unloading the child's main window is expected
        ' to end in a failure message.
        Assert.Equal({"Are you sure you want to unload the main window?", "Failure!"}, DialogsOf(Sub() Click(props.btnUnload), reply:=DialogResult.Yes))
        ' Terminate ends the child, which gets five seconds to exit.
        Assert.Equal({"Are you sure you want to terminate this process?"}, DialogsOf(Sub() Click(props.btnTerminate), reply:=DialogResult.Yes))
        Assert.True(child.WaitForExit(5000))
    End Sub

    <Fact>
    Public Sub TerminateFromTheTreeEndsTheProcess()
        Dim spy As frmProcessSpy = OpenSpy()
        spy.tvSpy.SelectedNode = spy.tvSpy.Nodes(child.Id.ToString)
        ' Answering No must leave the process running.
        DialogsOf(Sub() spy.mnuTerminate.PerformClick(), reply:=DialogResult.No)
        Assert.False(child.HasExited)
        DialogsOf(Sub() spy.mnuTerminate.PerformClick(), reply:=DialogResult.Yes)
        Assert.True(child.WaitForExit(5000))
    End Sub

    <Fact>
    Public Sub ThreadPropertiesShowTheThreadAndLinkBack()
        Dim spy As frmProcessSpy = OpenSpy()
        ' This is the child's first thread node. On Linux the main thread's id equals the process
        ' id, which the link text shows.
        Dim threadNode As TreeNode = spy.tvSpy.Nodes(child.Id.ToString).Nodes(0)
        spy.tvSpy.SelectedNode = threadNode
        spy.mnuThreadProps.PerformClick()
        Dim props As frmThreadProps = Application.OpenForms.OfType(Of frmThreadProps).Single
        Assert.Equal(FormatHandle(child.Id), props.linkThreadId.Text)
        ' A sleeping process is waiting, with UserRequest reported as the reason.
        Assert.Equal("Wait", props.lblThreadState2.Text)
        Assert.Equal("UserRequest", props.lblWaitReason2.Text)
        Assert.Equal("Normal", props.cboPriority.Text)
        Assert.Equal("0", props.lblBasePriority2.Text)
        Assert.True(Math.Abs((Date.Parse(props.lblStartTime2.Text) - child.StartTime).TotalSeconds) < 2)
        ' Elapsed is the time since the thread started, not its processor time.
        Assert.True(Math.Abs((TimeSpan.Parse(props.lblElapsedTime2.Text) - (Date.Now - child.StartTime)).TotalSeconds) < 2)
        ' The sleeping child uses almost no processor time, so the two labels differ.
        Assert.NotEqual(props.lblCPUTime2.Text, props.lblElapsedTime2.Text)

        props.cboPriority.Text = "Below Normal"
        Click(props.btnApply)
        ' Splitting after the last ")" skips the command name; token 17 there is the nice field in
        ' /proc, which Below Normal sets to 5.
        Assert.Equal("5", IO.File.ReadAllText("/proc/" & child.Id & "/stat").Split(")"c).Last.Split(" "c)(17))

        Click(props.btnProcessProps)
        Assert.Equal("sleep", Application.OpenForms.OfType(Of frmProcessProps).Single.txtAssembly.Text)
        ' The thread link opens a second Process Spy with that thread's node selected, rather than
        ' reusing the one already open.
        Raise(props.linkThreadId, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(props.linkThreadId.Links(0)))
        Dim second As frmProcessSpy = Application.OpenForms.OfType(Of frmProcessSpy).Last
        Assert.NotSame(spy, second)
        Assert.Equal(threadNode.Name, second.tvSpy.SelectedNode.Name)
    End Sub

    <Fact>
    Public Sub AMissingThreadIsNotAvailable()
        ' No thread has id Integer.MaxValue, so showing the form reports that and disposes the
        ' form.
        Dim props As New frmThreadProps(child.Id, Integer.MaxValue)
        Assert.Equal({"Thread not available."}, DialogsOf(Sub() props.Show(main)))
        Assert.True(props.IsDisposed)
    End Sub
End Class
