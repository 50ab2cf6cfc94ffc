Imports System.Net, System.Net.Sockets, System.Text, System.Threading

''' <summary>
''' Sends datagrams to one fixed host endpoint. The socket is never bound here, so it gets a
''' local port on its first SendTo.
''' </summary>
Public Class clsUdpClient
    Implements IDisposable

    Public Delegate Function UdpClientDataRecvStringFunc(ByVal strData As String) As String
    Public Delegate Function UdpClientDataRecvByteFunc(ByVal byteData As Byte()) As Byte()

    Private thisSock As Socket
    Private thisThread As Thread
    Private hostEndpoint As EndPoint
    Private clientEndpoint As EndPoint
    Private callbackDataRecvStringFunc As UdpClientDataRecvStringFunc
    Private callbackDataRecvByteFunc As UdpClientDataRecvByteFunc
    Private Const SOCKET_RECV_TIMEOUT As Integer = 2000
    Private Const SOCKET_SEND_TIMEOUT As Integer = 2000
    Private Const LOOP_SLEEP_DELAY As Integer = 10

    Public Sub New(ByVal ip As String, ByVal port As Integer)
        thisSock = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        thisSock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, SOCKET_RECV_TIMEOUT)
        thisSock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.SendTimeout, SOCKET_SEND_TIMEOUT)
        hostEndpoint = New IPEndPoint(IPAddress.Parse(ip), port)
        ' A placeholder that each ReceiveFrom overwrites with the sender's address.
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

    Public Sub StartListen(ByVal callbackFunc As UdpClientDataRecvStringFunc)
        If thisThread Is Nothing Then
            callbackDataRecvStringFunc = callbackFunc
            Me._startListen()
        End If
    End Sub

    Public Sub StartListen(ByVal callbackFunc As UdpClientDataRecvByteFunc)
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
        ' Each call sends exactly one datagram.
        thisSock.SendTo(byteData, 0, byteData.Length, SocketFlags.None, hostEndpoint)       'send our message
    End Sub

    Public Function SendAndWait(ByVal strData As String) As String
        Dim byteData As Byte() = System.Text.Encoding.ASCII.GetBytes(strData)        'convert to byte array
        Return System.Text.Encoding.ASCII.GetString(Me.SendAndWait(byteData))
    End Function

    ''' <summary>
    ''' Returns the first data to arrive from any sender and waits with no time limit.
    ''' </summary>
    Public Function SendAndWait(ByVal byteData As Byte()) As Byte()
        thisSock.SendTo(byteData, 0, byteData.Length, SocketFlags.None, hostEndpoint)       'send our message
        Dim byteRecv() As Byte = {}
        Do
            If thisSock.Available > 0 Then
                ' If 12 bytes are queued, ReDim(11) makes a 12-element buffer.
                ReDim byteRecv(thisSock.Available - 1)      'size it so it can't have unread data
                thisSock.ReceiveFrom(byteRecv, 0, byteRecv.Length, SocketFlags.None, clientEndpoint)  'read into our buffer
            End If
        Loop Until (byteRecv.Length > 0)                                                'if no data available, loop till we get some
        Return byteRecv
    End Function

    Public Overrides Function ToString() As String
        If Me.Ready Then
            ' The socket is never connected, so the host it sends to names it.
            Return hostEndpoint.ToString
        Else : Return MyBase.ToString
        End If
    End Function

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Me.StopListen()
        thisSock.Close()
    End Sub

    Private Sub _startListen()
        thisThread = New Thread(AddressOf Me._threadedListen)
        thisThread.Priority = ThreadPriority.BelowNormal
        thisThread.IsBackground = True
        thisThread.Start(Me)
    End Sub

    Private Sub _threadedListen(ByVal udpSock As Object)
        Dim thisClient As clsUdpClient = udpSock        'convert to ourself

        Do
            If thisClient.thisSock.Available > 0 Then                   'is there data to receive?
                Dim byteRecv() As Byte = {}
                ReDim byteRecv(thisClient.thisSock.Available - 1)       'size our receive buffer
                Try
                    ' Overwrites clientEndpoint with the sender's address, but replies below
                    ' still go to hostEndpoint. A failed receive is swallowed, and the
                    ' zero-filled buffer still reaches the callback.
                    thisClient.thisSock.ReceiveFrom(byteRecv, thisClient.clientEndpoint)        'receive our packet, we may have to change our "clientEndpoint" to match the server this is listening to
                Catch
                End Try

                If Not (thisClient.callbackDataRecvStringFunc Is Nothing) Then
                    'convert to text string and return our reply string
                    Dim strRet As String = thisClient.callbackDataRecvStringFunc.Invoke(System.Text.Encoding.ASCII.GetString(byteRecv))
                    If Not (strRet Is Nothing) Then
                        Dim byteSend As Byte() = System.Text.Encoding.ASCII.GetBytes(strRet)        'convert to byte array
                        ' Replies always go to hostEndpoint, not to whoever sent the datagram.
                        thisClient.thisSock.SendTo(byteSend, 0, byteSend.Length, SocketFlags.None, thisClient.hostEndpoint)    'send our reply
                    End If
                ElseIf Not (thisClient.callbackDataRecvByteFunc Is Nothing) Then
                    'received a byte array, send to our callback and return an array to be sent back
                    Dim byteRet() As Byte = thisClient.callbackDataRecvByteFunc.Invoke(byteRecv)
                    ' The byte callback must return an array, using an empty one for no reply.
                    If byteRet.Length > 0 Then                                                      'are we sending a reply?
                        thisClient.thisSock.SendTo(byteRet, 0, byteRet.Length, SocketFlags.None, thisClient.hostEndpoint)    'send our reply
                    End If
                End If
            End If
            Thread.Sleep(LOOP_SLEEP_DELAY)
        Loop
    End Sub

End Class
