' Captures the IPv4 traffic seen at one local address and hands each packet, decoded as a
' clsPacket, to the NewPacket delegate. The constructor checks the OS and administrator membership
' and allocates one receive buffer. Start opens a raw IP socket bound to that address, turns on
' receive-all and posts an asynchronous receive. OnReceive copies each datagram out of the shared
' buffer, decodes it, passes it on and posts the next receive, until Stop closes the socket.
' clsPacket parses the fixed IP header fields and, for TCP and UDP, the two port numbers, and can
' render itself as text or as a hex dump.
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices

Public Class clsPacketMonitor


#Region "Protocol enumeration"

    ''' <summary>
    ''' The values are IP header protocol numbers; any number not listed is mapped to Other.
    ''' </summary>
    Public Enum [Protocol]
        Icmp = 1
        Igmp = 2
        Ggp = 3
        IP = 4
        Tcp = 6
        Pup = 12
        Udp = 17
        Idp = 22
        ND = 77
        Other = -1
    End Enum

#End Region

#Region "Precedence enumeration"

    ''' <summary>
    ''' The values match the three-bit precedence field of the type-of-service byte, 0 to 7.
    ''' </summary>
    Public Enum Precedence
        Routine = 0
        Priority = 1
        Immediate = 2
        Flash = 3
        FlashOverride = 4
        CRITICECP = 5
        InternetworkControl = 6
        NetworkControl = 7
    End Enum

#End Region

#Region "Delay enumeration"

    Public Enum Delay
        NormalDelay = 0
        LowDelay = 1
    End Enum

#End Region

#Region "Throughput enumeration"

    Public Enum Throughput
        NormalThroughput = 0
        HighThroughput = 1
    End Enum

#End Region

#Region "Reliability enumeration"

    Public Enum Reliability
        NormalReliability = 0
        HighReliability = 1
    End Enum

#End Region

#Region "Packet class declaration"

    ''' <summary>
    ''' Every field is decoded once in the constructor and exposed through read-only properties.
    ''' </summary>
    Public Class clsPacket

#Region "Packet class"

#Region "Private member declaration"

        Private m_Raw As Byte()
        Private m_Time As Date
        Private m_Version As Integer
        Private m_HeaderLength As Integer
        Private m_Precedence As Precedence
        Private m_Delay As Delay
        Private m_Throughput As Throughput
        Private m_Reliability As Reliability
        Private m_TotalLength As Integer
        Private m_Identification As Integer

        Private m_TimeToLive As Integer
        Private m_Protocol As [Protocol]
        ''' <summary>
        ''' Holds the two header checksum bytes in reverse order, low byte first.
        ''' </summary>
        Private m_Checksum As Byte()
        Private m_SourceAddress As IPAddress
        Private m_DestinationAddress As IPAddress
        ''' <summary>
        ''' Both ports are -1 when the protocol is neither TCP nor UDP; Source and Destination test
        ''' for that value.
        ''' </summary>
        Private m_SourcePort As Integer
        Private m_DestinationPort As Integer

#End Region

#Region "Constructors"

        Public Sub New(raw As Byte())
            Me.New(raw, DateTime.Now)
        End Sub

        ''' <summary>
        ''' Rejects input that can't be a whole datagram: fewer than 20 bytes, a header-length field
        ''' below 5, or a total-length field that differs from the array length. The last check
        ''' means raw must hold exactly one datagram with no trailing bytes.
        ''' </summary>
        Public Sub New(raw As Byte(), time As Date)
            If raw Is Nothing Then Throw New ArgumentNullException()
            If raw.Length < 20 Then Throw New ArgumentException()

            m_Raw = raw
            m_Time = time
            ' The version is the high nibble, and the header length is the low nibble counted in
            ' 4-byte words. A first byte of 0x45 gives version 4 and a 20-byte header.
            m_Version = (raw(0) And 240) >> 4
            m_HeaderLength = (raw(0) And 15) * 4
            If (raw(0) And 15) < 5 Then Throw New ArgumentException()
            ' Splits the type-of-service byte with masks. For example, 0xB8 gives precedence 5
            ' from the top three bits, then delay 1, throughput 1 and reliability 0.
            m_Precedence = CType((raw(1) And 224) >> 5, Precedence)
            m_Delay = CType((raw(1) And 16) >> 4, Delay)
            m_Throughput = CType((raw(1) And 8) >> 3, Throughput)
            m_Reliability = CType((raw(1) And 4) >> 2, Reliability)
            ' A big-endian 16-bit field: the bytes 0x01 0x2C give 300.
            m_TotalLength = raw(2) * 256 + raw(3)
            If m_TotalLength <> raw.Length Then Throw New ArgumentException()
            m_Identification = raw(4) * 256 + raw(5)
            m_TimeToLive = raw(8)
            ' raw(9) is widened to Integer because IsDefined requires the value's type to match
            ' the enum's underlying Integer type.
            If [Enum].IsDefined(GetType([Protocol]), CInt(raw(9))) Then
                m_Protocol = CType(raw(9), [Protocol])
            Else
                m_Protocol = [Protocol].Other
            End If
            m_Checksum = New Byte() {raw(11), raw(10)}
            m_SourceAddress = New IPAddress(BitConverter.ToUInt32(raw, 12))
            m_DestinationAddress = New IPAddress(BitConverter.ToUInt32(raw, 16))
            ' The ports are the first four bytes after the IP header, so they are read at
            ' HeaderLength rather than a fixed offset. With a 20-byte header, bytes 0x00 0x50 at
            ' offsets 20 and 21 give source port 80.
            If m_Protocol = [Protocol].Tcp OrElse m_Protocol = [Protocol].Udp Then
                m_SourcePort = raw(m_HeaderLength) * 256 + raw(m_HeaderLength + 1)
                m_DestinationPort = raw(m_HeaderLength + 2) * 256 + raw(m_HeaderLength + 3)
            Else : m_SourcePort = -1
                m_DestinationPort = -1
            End If
        End Sub

#End Region

#Region "Properties"

        Public ReadOnly Property Raw() As Byte()
            Get
                Return m_Raw
            End Get
        End Property

        Public ReadOnly Property Time() As DateTime
            Get
                Return m_Time
            End Get
        End Property

        Public ReadOnly Property Version() As Integer
            Get
                Return m_Version
            End Get
        End Property

        Public ReadOnly Property HeaderLength() As Integer
            Get
                Return m_HeaderLength
            End Get
        End Property

        Public ReadOnly Property Precedence() As Precedence
            Get
                Return m_Precedence
            End Get
        End Property

        Public ReadOnly Property Delay() As Delay
            Get
                Return m_Delay
            End Get
        End Property

        Public ReadOnly Property Throughput() As Throughput
            Get
                Return m_Throughput
            End Get
        End Property

        Public ReadOnly Property Reliability() As Reliability
            Get
                Return m_Reliability
            End Get
        End Property

        Public ReadOnly Property TotalLength() As Integer
            Get
                Return m_TotalLength
            End Get
        End Property

        Public ReadOnly Property Identification() As Integer
            Get
                Return m_Identification
            End Get
        End Property

        Public ReadOnly Property TimeToLive() As Integer
            Get
                Return m_TimeToLive
            End Get
        End Property

        Public ReadOnly Property Protocol() As [Protocol]
            Get
                Return m_Protocol
            End Get
        End Property

        Public ReadOnly Property Checksum() As Byte()
            Get
                Return m_Checksum
            End Get
        End Property

        Public ReadOnly Property SourceAddress() As IPAddress
            Get
                Return m_SourceAddress
            End Get
        End Property

        Public ReadOnly Property DestinationAddress() As IPAddress
            Get
                Return m_DestinationAddress
            End Get
        End Property

        Public ReadOnly Property SourcePort() As Integer
            Get
                Return m_SourcePort
            End Get
        End Property

        Public ReadOnly Property DestinationPort() As Integer
            Get
                Return m_DestinationPort
            End Get
        End Property

        ''' <summary>
        ''' Gives address:port when a port was decoded, otherwise the address alone.
        ''' </summary>
        Public ReadOnly Property Source() As String
            Get
                If m_SourcePort <> -1 Then
                    Return SourceAddress.ToString() + ":" + m_SourcePort.ToString()
                Else
                    Return SourceAddress.ToString()
                End If
            End Get
        End Property

        Public ReadOnly Property Destination() As String
            Get
                If m_DestinationPort <> -1 Then
                    Return DestinationAddress.ToString() + ":" + m_DestinationPort.ToString()
                Else
                    Return DestinationAddress.ToString()
                End If
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return ToString(False)
        End Function

        ''' <summary>
        ''' With rawText True, each byte above 31 becomes its Chr character and every other byte
        ''' becomes a dot, one character per byte. Otherwise it builds a hex dump of 16 bytes per
        ''' line, each byte as two hex digits and a space, followed by that line's slice of the
        ''' dotted text.
        ''' </summary>
        Public Overloads Function ToString(rawText As Boolean) As String
            Dim sb As New Text.StringBuilder(Raw.Length)

            If rawText Then
                For i As Integer = 0 To Raw.Length - 1
                    If Raw(i) > 31 Then
                        sb.Append(Chr(Raw(i)))
                    Else
                        sb.Append(".")
                    End If
                Next
            Else
                Dim s As String = ToString(True)
                For row As Integer = 0 To Raw.Length - 1 Step 16
                    Dim col As Integer
                    col = row
                    While col < Raw.Length AndAlso col < row + 16
                        sb.Append(Raw(col).ToString("X2") & " ")
                        col += 1
                    End While
                    ' Only the last line can be short. For a 20-byte packet the second line has 4
                    ' hex entries, so (16 - 20 Mod 16) Mod 16 = 12 missing entries become 36
                    ' spaces, which line its text column up with the full lines.
                    If s.Length < row + 16 Then
                        sb.Append(" "c, ((16 - s.Length Mod 16) Mod 16) * 3)
                        sb.Append(" " & s.Substring(row) & vbCrLf)
                    Else
                        sb.Append(" " & s.Substring(row, 16) & vbCrLf)
                    End If
                Next
            End If

            Return sb.ToString()
        End Function

#End Region

#End Region

    End Class

#End Region

#Region "NewPacketEventHandler delegate"

    ''' <summary>
    ''' Must be assigned before Start. OnNewPacket invokes it directly, so while it is Nothing each
    ''' packet's call fails inside OnReceive's inner catch and the packet is dropped.
    ''' </summary>
    Public Delegate Sub NewPacketEventHandler(pm As clsPacketMonitor, p As clsPacket)
    Public NewPacket As NewPacketEventHandler = Nothing

#End Region

#Region "Private member declaration"

    Private m_Monitor As Socket
    Private m_IP As IPAddress
    ''' <summary>
    ''' A single buffer reused by every receive; OnReceive copies each datagram out of it before
    ''' posting the next receive.
    ''' </summary>
    Private m_Buffer As Byte()

#End Region

#Region "Constructor"

    Public Sub New(ip As IPAddress)
        ' Requires an NT-family Windows with a major version of 5 or later, and a user in the
        ' administrators group.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version.Major < 5 Then
            Throw New NotSupportedException("This program requires Windows 2000, Windows XP or Windows .NET Server!")
        End If
        If Not IsUserAnAdmin() Then
            Throw New NotSupportedException("This program can only be run by administrators!")
        End If

        m_IP = ip
        ' &HFFFF - 1 is the upper bound, so the buffer holds 65535 bytes, the largest size the
        ' 16-bit total-length field can state.
        m_Buffer = New Byte(&HFFFF - 1) {}
    End Sub

    ''' <summary>
    ''' Closes the socket if the object is collected while capturing.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Try
            [Stop]()
        Finally
            MyBase.Finalize()
        End Try
    End Sub

#End Region

#Region "Start & Stop"

    Private Const IOC_VENDOR As Integer = &H18000000
    Private Const IOC_IN As Integer = &H80000000
    ''' <summary>
    ''' Control code for receive-all. With an input value of 1, the socket receives every IP packet
    ''' passing the bound interface, not only those addressed to it.
    ''' </summary>
    Private Const SIO_RCVALL As Integer = IOC_IN Or IOC_VENDOR Or 1

    ''' <summary>
    ''' Does nothing if capture is already running. The socket is bound to the specific local
    ''' address before receive-all is switched on. Any failure surfaces as a new SocketException
    ''' that does not carry the original error.
    ''' </summary>
    Public Sub Start()
        If m_Monitor Is Nothing Then
            Try
                m_Monitor = New Socket(AddressFamily.InterNetwork, SocketType.Raw, ProtocolType.IP)

                m_Monitor.Bind(New IPEndPoint(IP, 0))
                m_Monitor.IOControl(SIO_RCVALL, BitConverter.GetBytes(1), Nothing)

                ' Only one receive is outstanding at a time. OnReceive posts the next one after
                ' each packet, on the socket it was given.
                m_Monitor.BeginReceive(m_Buffer, 0, m_Buffer.Length, SocketFlags.None, New AsyncCallback(AddressOf OnReceive), m_Monitor)
            Catch e As Exception
                ' Closed and cleared so a later Start can try again.
                If m_Monitor IsNot Nothing Then m_Monitor.Close()
                m_Monitor = Nothing
                Throw New SocketException()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Closing the socket ends the pending receive, so the next EndReceive in OnReceive fails and
    ''' that loop ends. Does nothing when capture isn't running.
    ''' </summary>
    Public Sub [Stop]()
        If Not m_Monitor Is Nothing Then
            m_Monitor.Close()
            m_Monitor = Nothing
        End If
    End Sub

#End Region

#Region "OnReceive"

    ''' <summary>
    ''' A failure in EndReceive or in posting the next receive stops capture, which also ends the
    ''' loop after Stop closes the socket. A socket that Stop already replaced only ends its own
    ''' loop. Errors while decoding or handling one packet are swallowed so capture continues.
    ''' </summary>
    Private Sub OnReceive(ar As IAsyncResult)
        ' The socket comes from the async state rather than m_Monitor, because Stop may already
        ' have cleared that field or a later Start may have replaced it.
        Dim sock As Socket = CType(ar.AsyncState, Socket)
        Try
            Dim bytes As Integer
            bytes = sock.EndReceive(ar)

            Try
                ' After Stop, decoding is skipped but the receive is still re-posted; on the
                ' closed socket that post fails and is caught below.
                If Not m_Monitor Is Nothing Then
                    ' Copies exactly the received bytes, so the packet owns its array while the
                    ' next receive reuses the shared buffer.
                    Dim data As Byte() = New Byte(bytes - 1) {}
                    Array.Copy(Buffer, 0, data, 0, bytes)
                    OnNewPacket(New clsPacket(data))
                End If
            Catch
            End Try

            sock.BeginReceive(Buffer, 0, Buffer.Length, SocketFlags.None, New AsyncCallback(AddressOf OnReceive), sock)
        Catch
            If sock Is m_Monitor Then [Stop]()
        End Try
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property IP() As IPAddress
        Get
            Return m_IP
        End Get
    End Property
    Protected ReadOnly Property Buffer() As Byte()
        Get
            Return m_Buffer
        End Get
    End Property

#End Region

#Region "OnNewPacket()"

    Protected Sub OnNewPacket(p As clsPacket)
        NewPacket.Invoke(Me, p)
    End Sub

#End Region

#Region "IsUserAnAdmin()"

    <DllImport("advapi32.dll")> _
    Private Shared Function AllocateAndInitializeSid(pIdentifierAuthority As Byte(), nSubAuthorityCount As Byte, _
        dwSubAuthority0 As Integer, dwSubAuthority1 As Integer, dwSubAuthority2 As Integer, dwSubAuthority3 As Integer, _
        dwSubAuthority4 As Integer, dwSubAuthority5 As Integer, dwSubAuthority6 As Integer, dwSubAuthority7 As Integer, ByRef pSid As IntPtr) As Integer
    End Function
    Private Const SECURITY_BUILTIN_DOMAIN_RID As Integer = 32
    Private Const DOMAIN_ALIAS_RID_ADMINS As Integer = 544
    <DllImport("advapi32.dll")> _
    Private Shared Function CheckTokenMembership(TokenHandle As IntPtr, SidToCheck As IntPtr, ByRef IsMember As Integer) As Integer
    End Function
    <DllImport("advapi32.dll")> _
    Private Shared Function FreeSid(pSid As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Builds a group SID from SECURITY_BUILTIN_DOMAIN_RID and DOMAIN_ALIAS_RID_ADMINS, then asks
    ''' whether the calling thread's token, chosen by passing IntPtr.Zero, contains it.
    ''' </summary>
    Private Function IsUserAnAdmin() As Boolean
        Dim adminSid As IntPtr
        Dim System_NT_Authority As Byte() = New Byte() {0, 0, 0, 0, 0, 5}
        ' isMember first holds the result of the allocation, and only after a successful
        ' allocation does it receive the membership answer. A failed check forces it to 0, so
        ' False covers failures as well as non-members. The SID is freed only when it was
        ' allocated.
        Dim isMember As Integer = AllocateAndInitializeSid(System_NT_Authority, 2, _
            SECURITY_BUILTIN_DOMAIN_RID, DOMAIN_ALIAS_RID_ADMINS, 0, 0, 0, 0, 0, 0, adminSid)
        If isMember <> 0 Then
            If CheckTokenMembership(IntPtr.Zero, adminSid, isMember) = 0 Then isMember = 0
            FreeSid(adminSid)
        End If

        Return (isMember <> 0)
    End Function

#End Region

End Class
