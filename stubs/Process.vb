' Stand-in for System.Diagnostics.Process and ProcessThread, compiled where Windows is absent:
' Mono here counts a process's threads but gives Nothing for each. These two types sit in the
' program's own namespace, so its "Process" and "ProcessThread" name them; Process hands every
' member the forms use to the framework's process, and its threads are the real ones, read from
' /proc/<pid>/task/<tid>.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class Process

    Private ReadOnly _process As System.Diagnostics.Process
    Private ReadOnly _name As String = ""

    ''' <summary>
    ''' The name is read once, as the system's process list holds it; a process that has already
    ''' ended keeps an empty name and no threads instead of failing.
    ''' </summary>
    Private Sub New(ByVal process As System.Diagnostics.Process)
        _process = process
        Try
            _name = process.ProcessName
        Catch ex As InvalidOperationException
        End Try
    End Sub

    Public Shared Widening Operator CType(ByVal process As System.Diagnostics.Process) As Process
        Return If(process Is Nothing, Nothing, New Process(process))
    End Operator

    Public Shared Function GetProcessById(ByVal processId As Integer) As Process
        Return System.Diagnostics.Process.GetProcessById(processId)
    End Function

    Public ReadOnly Property Threads As List(Of ProcessThread)
        Get
            Dim tasks As String = "/proc/" & Id & "/task"
            If Not Directory.Exists(tasks) Then Return New List(Of ProcessThread)
            Return Directory.GetDirectories(tasks).Select(Function(task) New ProcessThread(Id, CInt(Path.GetFileName(task)))).OrderBy(Function(thread) thread.Id).ToList
        End Get
    End Property

    Public ReadOnly Property Id As Integer
        Get
            Return _process.Id
        End Get
    End Property

    Public ReadOnly Property ProcessName As String
        Get
            Return _name
        End Get
    End Property

    Public Property PriorityClass As ProcessPriorityClass
        Get
            Return _process.PriorityClass
        End Get
        Set(ByVal value As ProcessPriorityClass)
            _process.PriorityClass = value
        End Set
    End Property

    Public ReadOnly Property BasePriority As Integer
        Get
            Return _process.BasePriority
        End Get
    End Property

    Public ReadOnly Property HandleCount As Integer
        Get
            Return _process.HandleCount
        End Get
    End Property

    Public ReadOnly Property MainModule As ProcessModule
        Get
            Return _process.MainModule
        End Get
    End Property

    Public ReadOnly Property Modules As ProcessModuleCollection
        Get
            Return _process.Modules
        End Get
    End Property

    Public ReadOnly Property StartTime As Date
        Get
            Return _process.StartTime
        End Get
    End Property

    Public ReadOnly Property UserProcessorTime As TimeSpan
        Get
            Return _process.UserProcessorTime
        End Get
    End Property

    Public ReadOnly Property PrivilegedProcessorTime As TimeSpan
        Get
            Return _process.PrivilegedProcessorTime
        End Get
    End Property

    Public ReadOnly Property NonpagedSystemMemorySize64 As Long
        Get
            Return _process.NonpagedSystemMemorySize64
        End Get
    End Property

    Public ReadOnly Property PagedSystemMemorySize64 As Long
        Get
            Return _process.PagedSystemMemorySize64
        End Get
    End Property

    Public ReadOnly Property PeakVirtualMemorySize64 As Long
        Get
            Return _process.PeakVirtualMemorySize64
        End Get
    End Property

    Public ReadOnly Property PeakWorkingSet64 As Long
        Get
            Return _process.PeakWorkingSet64
        End Get
    End Property

    Public ReadOnly Property PrivateMemorySize64 As Long
        Get
            Return _process.PrivateMemorySize64
        End Get
    End Property

    Public ReadOnly Property VirtualMemorySize64 As Long
        Get
            Return _process.VirtualMemorySize64
        End Get
    End Property

    Public ReadOnly Property WorkingSet64 As Long
        Get
            Return _process.WorkingSet64
        End Get
    End Property

    ''' <summary>
    ''' Mono's own CloseMainWindow ends the process. Only this program's windows are known here:
    ''' for this process its first form, the main window, is closed; any other process has no
    ''' main window, so this fails.
    ''' </summary>
    Public Function CloseMainWindow() As Boolean
        If Id <> System.Diagnostics.Process.GetCurrentProcess.Id OrElse Application.OpenForms.Count = 0 Then Return False
        Application.OpenForms(0).Close()
        Return True
    End Function

    Public Sub Kill()
        _process.Kill()
    End Sub
End Class

''' <summary>One thread of a process, read from /proc/&lt;pid&gt;/task/&lt;tid&gt;/stat on each call.</summary>
Public Class ProcessThread

    Private Declare Function setpriority Lib "libc" (ByVal which As Integer, ByVal who As Integer, ByVal prio As Integer) As Integer

    ''' <summary>The thread priority levels, each with the nice value it stands for.</summary>
    Private Shared ReadOnly levels As New Dictionary(Of ThreadPriorityLevel, Integer) From {
        {ThreadPriorityLevel.TimeCritical, -20}, {ThreadPriorityLevel.Highest, -10}, {ThreadPriorityLevel.AboveNormal, -5},
        {ThreadPriorityLevel.Normal, 0}, {ThreadPriorityLevel.BelowNormal, 5}, {ThreadPriorityLevel.Lowest, 10}, {ThreadPriorityLevel.Idle, 19}}

    Private Const ClockTicks As Double = 100
    Private ReadOnly _processId As Integer

    Public ReadOnly Property Id As Integer

    Friend Sub New(ByVal processId As Integer, ByVal threadId As Integer)
        _processId = processId
        Id = threadId
    End Sub

    ''' <summary>The stat fields after the name, so that field n of proc(5) is Stat(n - 3).</summary>
    Private Function Stat() As String()
        Dim line As String = File.ReadAllText("/proc/" & _processId & "/task/" & Id & "/stat")
        Return line.Substring(line.LastIndexOf(")"c) + 2).Split(" "c)
    End Function

    Public ReadOnly Property ThreadState As ThreadState
        Get
            Select Case Stat()(0)
                Case "R" : Return ThreadState.Running
                Case "Z", "X" : Return ThreadState.Terminated
                Case Else : Return ThreadState.Wait
            End Select
        End Get
    End Property

    Public ReadOnly Property WaitReason As ThreadWaitReason
        Get
            Select Case Stat()(0)
                Case "T", "t" : Return ThreadWaitReason.Suspended
                Case "D" : Return ThreadWaitReason.PageIn
                Case Else : Return ThreadWaitReason.UserRequest
            End Select
        End Get
    End Property

    Public ReadOnly Property StartTime As Date
        Get
            Dim bootTime As Long = CLng(File.ReadAllLines("/proc/stat").First(Function(l) l.StartsWith("btime ")).Substring(6))
            Return DateTimeOffset.FromUnixTimeSeconds(bootTime).LocalDateTime.AddSeconds(CLng(Stat()(19)) / ClockTicks)
        End Get
    End Property

    Public ReadOnly Property UserProcessorTime As TimeSpan
        Get
            Return TimeSpan.FromSeconds(CLng(Stat()(11)) / ClockTicks)
        End Get
    End Property

    Public ReadOnly Property PrivilegedProcessorTime As TimeSpan
        Get
            Return TimeSpan.FromSeconds(CLng(Stat()(12)) / ClockTicks)
        End Get
    End Property

    ''' <summary>The scheduler's priority of the thread now.</summary>
    Public ReadOnly Property CurrentPriority As Integer
        Get
            Return CInt(Stat()(15))
        End Get
    End Property

    ''' <summary>The thread's nice value.</summary>
    Public ReadOnly Property BasePriority As Integer
        Get
            Return CInt(Stat()(16))
        End Get
    End Property

    ''' <summary>Not in /proc; always zero.</summary>
    Public ReadOnly Property StartAddress As IntPtr
        Get
            Return IntPtr.Zero
        End Get
    End Property

    ''' <summary>The level whose nice value is nearest the thread's; setting it sets the nice value.</summary>
    Public Property PriorityLevel As ThreadPriorityLevel
        Get
            Dim nice As Integer = BasePriority
            Return levels.OrderBy(Function(l) Math.Abs(l.Value - nice)).First.Key
        End Get
        Set(ByVal value As ThreadPriorityLevel)
            ' PRIO_PROCESS (0) with a thread id sets that one thread.
            If setpriority(0, Id, levels(value)) <> 0 Then
                Throw New ComponentModel.Win32Exception(Marshal.GetLastWin32Error)
            End If
        End Set
    End Property
End Class
