' Stand-in for System.Management (WMI), compiled where Windows is absent: Mono's own throws
' NotImplementedException. It holds the members that frmWMISpy and clsWMIMethodInvoke use and
' answers WQL "SELECT <properties or *> FROM <class> [WHERE <property> = <value>]" from this
' machine: the namespaces root and root\CIMV2, the classes Win32_Process (the running
' processes) and Win32_OperatingSystem, and __NAMESPACE and meta_class for browsing. Any host
' but this machine is refused.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading

Namespace Global.System.Management

    Public Enum ManagementStatus
        NoError = 0
        Failed = &H80041001
        InvalidNamespace = &H8004100E
        InvalidClass = &H80041010
        InvalidQuery = &H80041017
        CallCanceled = &H80041032
    End Enum

    Public Class ManagementException
        Inherits Exception

        Public ReadOnly Property ErrorCode As ManagementStatus

        Public Sub New(ByVal code As ManagementStatus)
            MyBase.New(code.ToString)
            ErrorCode = code
        End Sub
    End Class

    Public Class ConnectionOptions
        Public Property Username As String
        Public Property Password As String
    End Class

    Public Class ObjectQuery
        Public Property QueryString As String

        Public Sub New(ByVal query As String)
            QueryString = query
        End Sub
    End Class

    ''' <summary>A host and namespace, written \\host\namespace.</summary>
    Public Class ManagementScope
        Public ReadOnly Property Host As String
        Public ReadOnly Property NamespacePath As String

        Public Sub New(ByVal path As String, ByVal options As ConnectionOptions)
            Dim parts As String() = path.TrimStart("\"c).Split({"\"c}, 2)
            Host = parts(0)
            NamespacePath = If(parts.Length > 1, parts(1), "root\CIMV2")
        End Sub

        Public Sub Connect()
            Dim local As String() = {"", ".", "localhost", "127.0.0.1", Environment.MachineName}
            If Not local.Contains(Host, StringComparer.OrdinalIgnoreCase) Then
                Throw New Runtime.InteropServices.COMException("The RPC server is unavailable. (Exception from HRESULT: 0x800706BA)", &H800706BA)
            End If
            If Not WmiData.Classes.ContainsKey(NamespacePath) Then Throw New ManagementException(ManagementStatus.InvalidNamespace)
        End Sub
    End Class

    Public Class PropertyData
        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object

        Friend Sub New(ByVal name As String, ByVal value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class ManagementBaseObject
        Friend ReadOnly ClassName As String
        Public ReadOnly Property Properties As New List(Of PropertyData)

        Friend Sub New(ByVal className As String)
            Me.ClassName = className
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Dim found As PropertyData = Properties.FirstOrDefault(Function(p) String.Equals(p.Name, propertyName, StringComparison.OrdinalIgnoreCase))
                ' A property the object does not hold throws here with the status Failed, whereas
                ' System.Management reports a missing property with the status NotFound, so code
                ' that checks ErrorCode sees a different value.
                If found Is Nothing Then Throw New ManagementException(ManagementStatus.Failed)
                Return found.Value
            End Get
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject

        Friend Sub New(ByVal className As String)
            MyBase.New(className)
        End Sub

        ''' <summary>Only Win32_Process.Terminate is carried out here.</summary>
        Public Function InvokeMethod(ByVal methodName As String, ByVal args As Object()) As Object
            If ClassName = "Win32_Process" AndAlso methodName = "Terminate" Then
                ' The arguments are ignored: the Reason that Win32_Process.Terminate takes as the
                ' exit code has no effect, because the process is simply killed.
                Diagnostics.Process.GetProcessById(CInt(Me("ProcessId"))).Kill()
                Return 0
            End If
            Throw New ManagementException(ManagementStatus.Failed)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementBaseObject)
    End Class

    Public Class ObjectReadyEventArgs
        Inherits EventArgs

        Public ReadOnly Property NewObject As ManagementBaseObject

        Friend Sub New(ByVal newObject As ManagementBaseObject)
            Me.NewObject = newObject
        End Sub
    End Class

    Public Class CompletedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Status As ManagementStatus

        Friend Sub New(ByVal status As ManagementStatus)
            Me.Status = status
        End Sub
    End Class

    Public Delegate Sub ObjectReadyEventHandler(ByVal sender As Object, ByVal e As ObjectReadyEventArgs)
    Public Delegate Sub CompletedEventHandler(ByVal sender As Object, ByVal e As CompletedEventArgs)

    ''' <summary>Receives the objects of an asynchronous query, on a worker thread.</summary>
    Public Class ManagementOperationObserver
        Public Event ObjectReady As ObjectReadyEventHandler
        Public Event Completed As CompletedEventHandler
        Friend Cancelled As Boolean

        Public Sub Cancel()
            Cancelled = True
        End Sub

        Friend Sub Deliver(ByVal results As Func(Of IEnumerable(Of ManagementBaseObject)))
            Dim status As ManagementStatus = ManagementStatus.NoError
            Try
                For Each result As ManagementBaseObject In results()
                    If Cancelled Then Exit For
                    RaiseEvent ObjectReady(Me, New ObjectReadyEventArgs(result))
                Next
            Catch ex As ManagementException
                status = ex.ErrorCode
            End Try
            RaiseEvent Completed(Me, New CompletedEventArgs(If(Cancelled, ManagementStatus.CallCanceled, status)))
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly _scope As ManagementScope
        Private ReadOnly _query As ObjectQuery

        Public Sub New(ByVal scope As ManagementScope, ByVal query As ObjectQuery)
            _scope = scope
            _query = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim results As New ManagementObjectCollection
            results.AddRange(WmiData.Query(_scope, _query.QueryString))
            Return results
        End Function

        ''' <summary>Starts the query and returns; the observer gets its objects, then Completed.</summary>
        Public Sub [Get](ByVal watcher As ManagementOperationObserver)
            Dim worker As New Thread(Sub() watcher.Deliver(Function() WmiData.Query(_scope, _query.QueryString))) With {.IsBackground = True}
            worker.Start()
        End Sub
    End Class

    ''' <summary>This machine's namespaces, classes and objects, read when asked.</summary>
    Friend Module WmiData

        Friend ReadOnly Classes As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase) From {
            {"root", {"__NAMESPACE"}}, {"root\CIMV2", {"Win32_OperatingSystem", "Win32_Process"}}}

        Private ReadOnly wql As New Regex("^\s*SELECT\s+(?<props>.+?)\s+FROM\s+(?<class>\w+)(\s+WHERE\s+(?<prop>\w+)\s*=\s*(?<value>'[^']*'|""[^""]*""|\S+))?\s*$", RegexOptions.IgnoreCase)

        Friend Function Query(ByVal scope As ManagementScope, ByVal text As String) As IEnumerable(Of ManagementBaseObject)
            scope.Connect()
            Dim match As Match = wql.Match(text)
            If Not match.Success Then Throw New ManagementException(ManagementStatus.InvalidQuery)
            Dim className As String = match.Groups("class").Value
            Dim all As IEnumerable(Of ManagementBaseObject) = Objects(scope.NamespacePath, className)
            If match.Groups("prop").Success Then
                Dim prop As String = match.Groups("prop").Value, value As String = match.Groups("value").Value.Trim("'"c, """"c)
                all = all.Where(Function(o) String.Equals(Convert.ToString(o(prop)), value, StringComparison.OrdinalIgnoreCase))
            End If
            Dim props As String = match.Groups("props").Value.Trim
            If props = "*" Then Return all.ToList
            Dim names As String() = props.Split(","c).Select(Function(p) p.Trim).ToArray
            Return all.Select(Function(o)
                                  Dim picked As New ManagementObject(o.ClassName)
                                  picked.Properties.AddRange(names.Select(Function(n) New PropertyData(n, o(n))))
                                  Return CType(picked, ManagementBaseObject)
                              End Function).ToList
        End Function

        Private Function Make(ByVal className As String, ByVal ParamArray values As Object()) As ManagementBaseObject
            Dim obj As New ManagementObject(className)
            For i As Integer = 0 To values.Length - 1 Step 2
                obj.Properties.Add(New PropertyData(CStr(values(i)), values(i + 1)))
            Next
            Return obj
        End Function

        Private Function Objects(ByVal namespacePath As String, ByVal className As String) As IEnumerable(Of ManagementBaseObject)
            Select Case className.ToLowerInvariant
                Case "__namespace"
                    Return If(namespacePath.Equals("root", StringComparison.OrdinalIgnoreCase), {Make("__NAMESPACE", "Name", "CIMV2")}, {})
                Case "meta_class"
                    Return Classes(namespacePath).Select(Function(c) Make(c, "__CLASS", c))
            End Select
            If Not Classes(namespacePath).Contains(className, StringComparer.OrdinalIgnoreCase) Then Throw New ManagementException(ManagementStatus.InvalidClass)
            If className.Equals("Win32_Process", StringComparison.OrdinalIgnoreCase) Then Return Processes()
            Dim memory As Dictionary(Of String, String) = File.ReadAllLines("/proc/meminfo").ToDictionary(Function(l) l.Split(":"c)(0), Function(l) l.Split(":"c)(1).Trim.Split(" "c)(0))
            Dim release As String = File.ReadAllLines("/etc/os-release").FirstOrDefault(Function(l) l.StartsWith("PRETTY_NAME="))
            Return {Make("Win32_OperatingSystem", "Caption", If(release Is Nothing, "Linux", release.Substring(12).Trim(""""c)),
                         "CSName", Environment.MachineName, "Version", Environment.OSVersion.Version.ToString,
                         "OSArchitecture", If(Environment.Is64BitOperatingSystem, "64-bit", "32-bit"),
                         "NumberOfProcesses", CUInt(Diagnostics.Process.GetProcesses.Length),
                         "TotalVisibleMemorySize", CULng(memory("MemTotal")), "FreePhysicalMemory", CULng(memory("MemFree")))}
        End Function

        ''' <summary>The running processes, from /proc; one that ends while read is left out.</summary>
        Private Iterator Function Processes() As IEnumerable(Of ManagementBaseObject)
            For Each pid As Integer In Directory.GetDirectories("/proc").Select(Function(d) Path.GetFileName(d)).Where(Function(n) n.All(AddressOf Char.IsDigit)).Select(AddressOf Integer.Parse)
                Dim proc As ManagementBaseObject
                Try
                    Dim stat As String = File.ReadAllText("/proc/" & pid & "/stat")
                    Dim fields As String() = stat.Substring(stat.LastIndexOf(")"c) + 2).Split(" "c)
                    proc = Make("Win32_Process", "Name", stat.Substring(stat.IndexOf("("c) + 1, stat.LastIndexOf(")"c) - stat.IndexOf("("c) - 1),
                                "ProcessId", CUInt(pid), "ParentProcessId", CUInt(fields(1)), "ThreadCount", CUInt(fields(17)),
                                "WorkingSetSize", CULng(fields(21)) * CULng(Environment.SystemPageSize),
                                "CommandLine", File.ReadAllText("/proc/" & pid & "/cmdline").Replace(ChrW(0), " "c).Trim)
                Catch ex As IOException
                    Continue For
                End Try
                Yield proc
            Next
        End Function
    End Module
End Namespace
