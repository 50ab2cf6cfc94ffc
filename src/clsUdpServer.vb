' Listens for UDP datagrams on a bound local endpoint and hands each one to a caller-supplied
' callback, optionally sending the callback's result back. StartListen stores one callback and
' starts a background thread, which polls the socket every 10 ms, reads what is queued and replies
' through the same socket. The shared clientEndpoint ties the parts together: the listener thread
' overwrites it with each sender's address, and both the reply and the public Send go to whatever
' address it holds last.
Imports System.Net, System.Net.Sockets, System.Text, System.Threading

Public Class clsUdpServer
    Implements IDisposable

    Public Delegate Function UdpServerDataRecvStringFunc(ByVal strData As String) As String
    Public Delegate Function UdpServerDataRecvByteFunc(ByVal byteData As Byte()) As Byte()

    Private thisSock As Socket
    Private thisThread As Thread
    ''' <summary>
    ''' Starts as any address, port 0, and holds the latest sender once the listener has read a
    ''' datagram.
    ''' </summary>
    Private clientEndpoint As EndPoint
    Private callbackDataRecvStringFunc As UdpServerDataRecvStringFunc
    Private callbackDataRecvByteFunc As UdpServerDataRecvByteFunc
    Private Const SOCKET_RECV_TIMEOUT As Integer = 2000
    Private Const SOCKET_SEND_TIMEOUT As Integer = 2000
    Private Const LOOP_SLEEP_DELAY As Integer = 10

    Public Sub New(ByVal ip As String, ByVal port As Integer)
        thisSock = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        thisSock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, SOCKET_RECV_TIMEOUT)
        thisSock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.SendTimeout, SOCKET_SEND_TIMEOUT)
        Dim localEndpoint As IPEndPoint = Nothing

        ' A Nothing ip binds to every local interface on the given port.
        If ip Is Nothing Then
            localEndpoint = New IPEndPoint(IPAddress.Any, port)
        Else : localEndpoint = New IPEndPoint(IPAddress.Parse(ip), port)
        End If
        ' Binding gives ReceiveFrom a fixed local port to read from; port 0 lets the system choose
        ' one.
        thisSock.Bind(localEndpoint)
        clientEndpoint = New IPEndPoint(IPAddress.Any, 0)
    End Sub

    Public ReadOnly Property Ready() As Boolean
        Get
            Return Not (thisSock Is Nothing)
        End Get
    End Property

    Public ReadOnly Property IsListening() As Boolean
        Get
            Return Not (thisThread Is Nothing)
        End Get
    End Property

    Public Sub StartListen(ByVal callbackFunc As UdpServerDataRecvStringFunc)
        ' While a listener thread exists, later calls are ignored and the first callback stays in
        ' use.
        If thisThread Is Nothing Then
            callbackDataRecvStringFunc = callbackFunc
            Me._startListen()
        End If
    End Sub

    Public Sub StartListen(ByVal callbackFunc As UdpServerDataRecvByteFunc)
        If thisThread Is Nothing Then
            callbackDataRecvByteFunc = callbackFunc
            Me._startListen()
        End If
    End Sub

    Public Sub StopListen()
        If Not (thisThread Is Nothing) Then
            thisThread.Abort()
            thisThread = Nothing
        End If
    End Sub

    Public Sub Send(ByVal strData As String)
        Dim byteData As Byte() = System.Text.Encoding.ASCII.GetBytes(strData)        'convert to byte array
        Me.Send(byteData)
    End Sub

    Public Sub Send(ByVal byteData As Byte())
        ' Goes to the last sender seen by the listener thread, so with several peers it answers
        ' only the most recent one.
        thisSock.SendTo(byteData, 0, byteData.Length, SocketFlags.None, clientEndpoint)                 'send our message
    End Sub

    ''' <summary>
    ''' The listener thread is aborted before the socket is closed.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Me.StopListen()
        thisSock.Close()
    End Sub

    Private Sub _startListen()
        thisThread = New Thread(AddressOf Me._threadedListen)
        thisThread.Priority = ThreadPriority.BelowNormal
        thisThread.IsBackground = True
        ' The instance is passed as the thread argument, and the loop reads its fields through it.
        thisThread.Start(Me)
    End Sub

    Private Sub _threadedListen(ByVal udpSock As Object)
        Dim thisClient As clsUdpServer = udpSock                    'convert to ourself

        Do
            If thisClient.thisSock.Available > 0 Then               'is there data to receive?
                Dim byteRecv() As Byte = {}
                ReDim byteRecv(thisClient.thisSock.Available - 1)   'size our receive buffer
                ' ReceiveFrom replaces clientEndpoint with the sender's address, which the reply
                ' below then uses.
                thisClient.thisSock.ReceiveFrom(byteRecv, thisClient.clientEndpoint)        'receive our packet, we may have to change our "clientEndpoint" to match the client this is reading
                ' The string callback is tested first, so once set it wins over a byte callback
                ' given in a later StartListen.
                If Not (thisClient.callbackDataRecvStringFunc Is Nothing) Then
                    'convert to text string and return our reply string
                    Dim strRet As String = thisClient.callbackDataRecvStringFunc.Invoke(System.Text.Encoding.ASCII.GetString(byteRecv))
                    ' Nothing means no reply; an empty string still sends a zero-length datagram.
                    If Not (strRet Is Nothing) Then
                        Dim byteSend As Byte() = System.Text.Encoding.ASCII.GetBytes(strRet)        'convert to byte array
                        thisClient.thisSock.SendTo(byteSend, 0, byteSend.Length, SocketFlags.None, thisClient.clientEndpoint)    'send our reply
                    End If
                ElseIf Not (thisClient.callbackDataRecvByteFunc Is Nothing) Then
                    'received a byte array, send to our callback and return an array to be sent back
                    Dim byteRet() As Byte = thisClient.callbackDataRecvByteFunc.Invoke(byteRecv)
                    ' A zero-length array means no reply is sent.
                    If byteRet.Length > 0 Then                                                  'are we sending a reply?
                        thisClient.thisSock.SendTo(byteRet, 0, byteRet.Length, SocketFlags.None, thisClient.clientEndpoint)  'send our reply
                    End If
                End If
            End If
            Thread.Sleep(LOOP_SLEEP_DELAY)
        Loop
    End Sub

End Class
