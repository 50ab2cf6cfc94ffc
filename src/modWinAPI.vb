Imports javaSpy.frmNetStats

''' <summary>
''' The Windows API declarations of the program, in one place. Where Windows is absent the build
''' compiles the stand-in module of the same name in stubs/ instead (see README).
''' </summary>
Friend Module modWinAPI

    ' IP Helper, for frmNetSpy
    Friend Declare Function GetTcpTable Lib "IPhlpAPI" (ByVal pTcpTable() As Byte, ByRef pdwSize As Integer, ByVal bOrder As Integer) As Integer
    Friend Declare Function GetUdpTable Lib "IPhlpAPI" (ByVal pUdpTable() As Byte, ByRef pdwSize As Integer, ByVal bOrder As Integer) As Integer

    ' IP Helper, for frmNetStats
    Friend Declare Function GetIpStatistics Lib "IPhlpAPI" (ByRef pStats As MIB_IPSTATS) As Integer
    ''' <summary>
    ''' ByRef passes the structure's address, and the call writes the counters into it. The
    ''' structures are declared in frmNetStats.
    ''' </summary>
    Friend Declare Function GetIcmpStatistics Lib "IPhlpAPI" (ByRef pStats As MIBICMPINFO) As Integer
    Friend Declare Function GetTcpStatistics Lib "IPhlpAPI" (ByRef pStats As MIB_TCPSTATS) As Integer
    Friend Declare Function GetUdpStatistics Lib "IPhlpAPI" (ByRef pStats As MIB_UDPSTATS) As Integer

End Module
