Imports System.ComponentModel
Imports System.Net
Imports System.Net.NetworkInformation

''' <summary>
''' Traces the route to a host with pings of a growing TTL, in the background. Each hop is raised
''' as RouteNodeFound on the thread that called Trace, and Done follows the last one.
''' </summary>
Public Class ctrlTraceRoute
    Inherits Component

    Public Event RouteNodeFound(ByVal sender As Object, ByVal e As RouteNodeFoundEventArgs)
    Public Event Done(ByVal sender As Object, ByVal e As EventArgs)

    Private WithEvents worker As New BackgroundWorker With {.WorkerReportsProgress = True}

    Public Property HostNameOrAddress As String
    Public Property MaxHops As Integer = 30
    ''' <summary>How long each hop's ping waits for its reply, in milliseconds.</summary>
    Public Property TimeOut As Integer = 10000

    Public Class RouteNodeFoundEventArgs
        Inherits EventArgs

        Public ReadOnly Node As PingReply

        Public Sub New(ByVal node As PingReply)
            Me.Node = node
        End Sub
    End Class

    ''' <summary>
    ''' Starts the trace. A host that does not resolve throws here, before anything is raised.
    ''' </summary>
    Public Sub Trace()
        worker.RunWorkerAsync(Dns.GetHostAddresses(HostNameOrAddress)(0))
    End Sub

    Private Sub worker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles worker.DoWork
        Using pinger As New Ping
            For ttl As Integer = 1 To MaxHops
                Dim reply As PingReply = pinger.Send(CType(e.Argument, IPAddress), TimeOut, New Byte(31) {}, New PingOptions(ttl, True))
                worker.ReportProgress(0, reply)
                If reply.Status = IPStatus.Success Then Exit For
            Next
        End Using
    End Sub

    Private Sub worker_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles worker.ProgressChanged
        RaiseEvent RouteNodeFound(Me, New RouteNodeFoundEventArgs(CType(e.UserState, PingReply)))
    End Sub

    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles worker.RunWorkerCompleted
        RaiseEvent Done(Me, EventArgs.Empty)
    End Sub
End Class
