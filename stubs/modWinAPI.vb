' Stand-in for the Windows API that the program declares in src/modWinAPI.vb, compiled where
' Windows is absent. IP Helper: the same MIB row tables and counter structures, filled from
' System.Net.NetworkInformation.IPGlobalProperties (IPv4 only).
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports javaSpy.frmNetStats

Friend Module modWinAPI

    Private Const ERROR_INSUFFICIENT_BUFFER As Integer = 122

#Region "IP Helper"
    ''' <summary>A counter as the API's DWORD, read as a signed Integer.</summary>
    Private Function Dword(ByVal value As Long) As Integer
        Return BitConverter.ToInt32(BitConverter.GetBytes(value), 0)
    End Function

    ''' <summary>An address as it lies in a MIB row: its bytes in network order.</summary>
    Private Function RowAddress(ByVal address As IPAddress) As Byte()
        Return address.GetAddressBytes
    End Function

    ''' <summary>A port as it lies in a MIB row: network order in the low 16 bits.</summary>
    Private Function RowPort(ByVal port As Integer) As Byte()
        Return {CByte(port >> 8), CByte(port And 255), 0, 0}
    End Function

    ''' <summary>
    ''' Writes a row count and the rows into the table as the API does, or, when the table is
    ''' missing or too small, only the size it needs.
    ''' </summary>
    Private Function FillTable(ByVal table() As Byte, ByRef size As Integer, ByVal rows As List(Of Byte())) As Integer
        Dim needed As Integer = 4 + rows.Sum(Function(r) r.Length)
        If table Is Nothing OrElse size < needed OrElse table.Length < needed Then
            size = needed
            Return ERROR_INSUFFICIENT_BUFFER
        End If
        BitConverter.GetBytes(rows.Count).CopyTo(table, 0)
        Dim offset As Integer = 4
        For Each row As Byte() In rows
            row.CopyTo(table, offset)
            offset += row.Length
        Next
        Return 0
    End Function

    ''' <summary>IPv4 endpoints, sorted by address and port when asked, as the API sorts them.</summary>
    Private Function Ordered(Of T)(ByVal items As IEnumerable(Of T), ByVal endpoint As Func(Of T, IPEndPoint), ByVal sort As Boolean) As IEnumerable(Of T)
        items = items.Where(Function(i) endpoint(i).AddressFamily = AddressFamily.InterNetwork)
        If sort Then items = items.OrderBy(Function(i) BitConverter.ToUInt32(endpoint(i).Address.GetAddressBytes.Reverse.ToArray, 0)).ThenBy(Function(i) endpoint(i).Port)
        Return items.ToList
    End Function

    Friend Function GetTcpTable(ByVal pTcpTable() As Byte, ByRef pdwSize As Integer, ByVal bOrder As Integer) As Integer
        Dim rows As New List(Of Byte())
        ' TcpState numbers are the MIB_TCP_STATE values, CLOSED being 1.
        For Each conn As TcpConnectionInformation In Ordered(IPGlobalProperties.GetIPGlobalProperties.GetActiveTcpConnections, Function(c) c.LocalEndPoint, bOrder <> 0)
            rows.Add(BitConverter.GetBytes(CInt(conn.State)).Concat(RowAddress(conn.LocalEndPoint.Address)).Concat(RowPort(conn.LocalEndPoint.Port)) _
                     .Concat(RowAddress(conn.RemoteEndPoint.Address)).Concat(RowPort(conn.RemoteEndPoint.Port)).ToArray)
        Next
        Return FillTable(pTcpTable, pdwSize, rows)
    End Function

    Friend Function GetUdpTable(ByVal pUdpTable() As Byte, ByRef pdwSize As Integer, ByVal bOrder As Integer) As Integer
        Dim rows As New List(Of Byte())
        For Each listener As IPEndPoint In Ordered(IPGlobalProperties.GetIPGlobalProperties.GetActiveUdpListeners, Function(l) l, bOrder <> 0)
            rows.Add(RowAddress(listener.Address).Concat(RowPort(listener.Port)).ToArray)
        Next
        Return FillTable(pUdpTable, pdwSize, rows)
    End Function

    Friend Function GetIpStatistics(ByRef pStats As MIB_IPSTATS) As Integer
        Dim ip As IPGlobalStatistics = IPGlobalProperties.GetIPGlobalProperties.GetIPv4GlobalStatistics
        With pStats
            ' MIB_IP_FORWARDING is 1, MIB_IP_NOT_FORWARDING 2.
            .dwForwarding = If(ip.ForwardingEnabled, 1, 2)
            .dwDefaultTTL = ip.DefaultTtl
            .dwInReceives = Dword(ip.ReceivedPackets)
            .dwInHdrErrors = Dword(ip.ReceivedPacketsWithHeadersErrors)
            .dwInAddrErrors = Dword(ip.ReceivedPacketsWithAddressErrors)
            .dwForwDatagrams = Dword(ip.ReceivedPacketsForwarded)
            .dwInUnknownProtos = Dword(ip.ReceivedPacketsWithUnknownProtocol)
            .dwInDiscards = Dword(ip.ReceivedPacketsDiscarded)
            .dwInDelivers = Dword(ip.ReceivedPacketsDelivered)
            .dwOutRequests = Dword(ip.OutputPacketRequests)
            .dwRoutingDiscards = Dword(ip.OutputPacketRoutingDiscards)
            .dwOutDiscards = Dword(ip.OutputPacketsDiscarded)
            .dwOutNoRoutes = Dword(ip.OutputPacketsWithNoRoute)
            .dwReasmTimeout = Dword(ip.PacketReassemblyTimeout)
            .dwReasmReqds = Dword(ip.PacketReassembliesRequired)
            .dwReasmOks = Dword(ip.PacketsReassembled)
            .dwReasmFails = Dword(ip.PacketReassemblyFailures)
            .dwFragOks = Dword(ip.PacketsFragmented)
            .dwFragFails = Dword(ip.PacketFragmentFailures)
            .dwNumIf = ip.NumberOfInterfaces
            .dwNumAddr = ip.NumberOfIPAddresses
            .dwNumRoutes = ip.NumberOfRoutes
        End With
        Return 0
    End Function

    Friend Function GetTcpStatistics(ByRef pStats As MIB_TCPSTATS) As Integer
        Dim tcp As TcpStatistics = IPGlobalProperties.GetIPGlobalProperties.GetTcpIPv4Statistics
        With pStats
            .dwRtoMin = Dword(tcp.MinimumTransmissionTimeout)
            .dwRtoMax = Dword(tcp.MaximumTransmissionTimeout)
            .dwMaxConn = Dword(tcp.MaximumConnections)
            .dwActiveOpens = Dword(tcp.ConnectionsInitiated)
            .dwPassiveOpens = Dword(tcp.ConnectionsAccepted)
            .dwAttemptFails = Dword(tcp.FailedConnectionAttempts)
            .dwEstabResets = Dword(tcp.ResetConnections)
            .dwCurrEstab = Dword(tcp.CurrentConnections)
            .dwInSegs = Dword(tcp.SegmentsReceived)
            .dwOutSegs = Dword(tcp.SegmentsSent)
            .dwRetransSegs = Dword(tcp.SegmentsResent)
            .dwInErrs = Dword(tcp.ErrorsReceived)
            .dwOutRsts = Dword(tcp.ResetsSent)
            .dwNumConns = Dword(tcp.CumulativeConnections)
        End With
        Return 0
    End Function

    Friend Function GetUdpStatistics(ByRef pStats As MIB_UDPSTATS) As Integer
        Dim udp As UdpStatistics = IPGlobalProperties.GetIPGlobalProperties.GetUdpIPv4Statistics
        With pStats
            .dwInDatagrams = Dword(udp.DatagramsReceived)
            .dwNoPorts = Dword(udp.IncomingDatagramsDiscarded)
            .dwInErrors = Dword(udp.IncomingDatagramsWithErrors)
            .dwOutDatagrams = Dword(udp.DatagramsSent)
            .dwNumAddrs = udp.UdpListeners
        End With
        Return 0
    End Function

    Friend Function GetIcmpStatistics(ByRef pStats As MIBICMPINFO) As Integer
        Dim icmp As IcmpV4Statistics = IPGlobalProperties.GetIPGlobalProperties.GetIcmpV4Statistics
        With pStats.icmpInStats
            .dwMsgs = Dword(icmp.MessagesReceived)
            .dwErrors = Dword(icmp.ErrorsReceived)
            .dwDestUnreachs = Dword(icmp.DestinationUnreachableMessagesReceived)
            .dwTimeExcds = Dword(icmp.TimeExceededMessagesReceived)
            .dwParmProbs = Dword(icmp.ParameterProblemsReceived)
            .dwSrcQuenchs = Dword(icmp.SourceQuenchesReceived)
            .dwRedirects = Dword(icmp.RedirectsReceived)
            .dwEchos = Dword(icmp.EchoRequestsReceived)
            .dwEchoReps = Dword(icmp.EchoRepliesReceived)
            .dwTimestamps = Dword(icmp.TimestampRequestsReceived)
            .dwTimestampReps = Dword(icmp.TimestampRepliesReceived)
            .dwAddrMasks = Dword(icmp.AddressMaskRequestsReceived)
            .dwAddrMaskReps = Dword(icmp.AddressMaskRepliesReceived)
        End With
        With pStats.icmpOutStats
            .dwMsgs = Dword(icmp.MessagesSent)
            .dwErrors = Dword(icmp.ErrorsSent)
            .dwDestUnreachs = Dword(icmp.DestinationUnreachableMessagesSent)
            .dwTimeExcds = Dword(icmp.TimeExceededMessagesSent)
            .dwParmProbs = Dword(icmp.ParameterProblemsSent)
            .dwSrcQuenchs = Dword(icmp.SourceQuenchesSent)
            .dwRedirects = Dword(icmp.RedirectsSent)
            .dwEchos = Dword(icmp.EchoRequestsSent)
            .dwEchoReps = Dword(icmp.EchoRepliesSent)
            .dwTimestamps = Dword(icmp.TimestampRequestsSent)
            .dwTimestampReps = Dword(icmp.TimestampRepliesSent)
            .dwAddrMasks = Dword(icmp.AddressMaskRequestsSent)
            .dwAddrMaskReps = Dword(icmp.AddressMaskRepliesSent)
        End With
        Return 0
    End Function
#End Region

End Module
