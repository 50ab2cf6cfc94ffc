Imports System.Net, System.Net.Sockets, System.Threading, System.Text

''' <summary>
''' Wraps one connected TCP socket. A disconnect callback starts a poll thread when the object
''' is built. StartListen adds a receive thread that hands each read to one callback and sends
''' back whatever that callback returns.
''' </summary>
Public Class clsTcpClient
    Implements IDisposable

    Public Delegate Function TcpClientDataRecvStringFunc(ByVal strData As String) As String
    Public Delegate Function TcpClientDataRecvByteFunc(ByVal byteData As Byte()) As Byte()
    Public Delegate Sub TcpClientDisconnectSub(ByVal thisClient As clsTcpClient)

    Private thisSock As Socket
    Private thisThread As Thread
    Private pollThread As Thread
    Private callbackDataRecvStringFunc As TcpClientDataRecvStringFunc
    Private callbackDataRecvByteFunc As TcpClientDataRecvByteFunc
    Private callbackDisconnectSub As TcpClientDisconnectSub
    Private remoteEndPointText As String                'kept while connected; a reset socket no longer tells it
    ''' <summary>
    ''' Timeouts are in milliseconds, so sends and blocking receives give up after 2 seconds.
    ''' </summary>
    Private Const SOCKET_RECV_TIMEOUT As Integer = 2000
    Private Const SOCKET_SEND_TIMEOUT As Integer = 2000
    Private Const LOOP_SLEEP_DELAY As Integer = 10
    Private Const POLL_SLEEP_DELAY As Integer = 100

    Public Sub New(ByVal ip As String, ByVal port As Integer, Optional ByVal clientDisconnectCallback As TcpClientDisconnectSub = Nothing)
        thisSock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        thisSock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, SOCKET_RECV_TIMEOUT)
        thisSock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.SendTimeout, SOCKET_SEND_TIMEOUT)
        ' Connect runs before the poll thread starts, so a failed connect throws out of the
        ' constructor, closing the socket, and leaves no thread running.
        Try
            thisSock.Connect(IPAddress.Parse(ip), port)
        Catch
            thisSock.Close()
            Throw
        End Try
        callbackDisconnectSub = clientDisconnectCallback
        remoteEndPointText = thisSock.RemoteEndPoint.ToString
        Me._startPoll()
    End Sub

    ''' <summary>
    ''' Takes a socket that is already connected, such as one from AcceptSocket. The timeouts
    ''' set by the other constructor are not applied here.
    ''' </summary>
    Public Sub New(ByVal sock As Socket, Optional ByVal clientDisconnectCallback As TcpClientDisconnectSub = Nothing)
        thisSock = sock
        callbackDisconnectSub = clientDisconnectCallback
        remoteEndPointText = thisSock.RemoteEndPoint.ToString
        Me._startPoll()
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

    Public ReadOnly Property IsConnected() As Boolean
        Get
            If Me.Ready Then
                Try
                    ' If the socket polls readable but has zero bytes available, the peer has
                    ' closed it. Anything else, including unread data, counts as connected.
                    ' Any error from a closed socket reads as disconnected.
                    Return Not ((thisSock.Available = 0) And thisSock.Poll(1, SelectMode.SelectRead))
                Catch
                    Return False
                End Try
            Else : Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only the first call takes effect while a listen thread exists. Callback fields are never
    ''' cleared, so a string callback set earlier still wins over a byte callback set later.
    ''' </summary>
    Public Sub StartListen(ByVal callbackFunc As TcpClientDataRecvStringFunc)
        If thisThread Is Nothing Then
            callbackDataRecvStringFunc = callbackFunc
            Me._startListen()
        End If
    End Sub

    Public Sub StartListen(ByVal callbackFunc As TcpClientDataRecvByteFunc)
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
        ' ASCII encoding turns every character above 127 into '?', and received bytes above
        ' 127 decode the same way.
        Dim byteData As Byte() = System.Text.Encoding.ASCII.GetBytes(strData)        'convert to byte array
        Me.Send(byteData)
    End Sub

    Public Sub Send(ByVal byteData As Byte())
        If thisSock.Connected Then
            thisSock.Send(byteData, 0, byteData.Length, SocketFlags.None)                   'send our message
        Else : Throw New Exception("No connection")
        End If
    End Sub

    Public Function SendAndWait(ByVal strData As String) As String
        Dim byteData As Byte() = System.Text.Encoding.ASCII.GetBytes(strData)        'convert to byte array
        Return System.Text.Encoding.ASCII.GetString(Me.SendAndWait(byteData))
    End Function

    ''' <summary>
    ''' Blocks with no time limit until the first bytes arrive. A reply split across segments
    ''' returns only the part available at that moment.
    ''' </summary>
    Public Function SendAndWait(ByVal byteData As Byte()) As Byte()
        If thisSock.Connected Then
            thisSock.Send(byteData, 0, byteData.Length, SocketFlags.None)                   'send our message
            Dim byteRecv() As Byte = {}
            Do
                If thisSock.Available > 0 Then
                    ' If 12 bytes are waiting, ReDim(11) makes a 12-element array, so one
                    ' Receive takes everything queued.
                    ReDim byteRecv(thisSock.Available - 1)    'size it so it can't have unread data
                    thisSock.Receive(byteRecv, 0, byteRecv.Length, SocketFlags.None)     'read into our buffer
                End If
            Loop Until (byteRecv.Length > 0)                                            'if no data available, loop till we get some
            Return byteRecv
        Else : Throw New Exception("No connection")
        End If
    End Function

    Public Overrides Function ToString() As String
        If Me.Ready Then
            Return remoteEndPointText
        Else : Return MyBase.ToString
        End If
    End Function

    ''' <summary>
    ''' The poll thread is stopped before the socket closes, so closing here cannot fire the
    ''' disconnect callback; called from the disconnect callback, the poll thread ends by itself.
    ''' Errors during teardown are swallowed and Dispose never throws.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Try
            If Not (pollThread Is Nothing) Then
                If pollThread IsNot Thread.CurrentThread Then pollThread.Abort()
                pollThread = Nothing
            End If
            Me.StopListen()
            If thisSock.Connected Then
                thisSock.Disconnect(False)
            End If
            thisSock.Close()
        Catch
        End Try
    End Sub

    Private Sub _startListen()
        thisThread = New Thread(AddressOf Me._threadedListen)
        thisThread.Priority = ThreadPriority.BelowNormal
        thisThread.IsBackground = True
        ' Passes itself as the thread argument, and the listen loop reads every field through
        ' that reference.
        thisThread.Start(Me)
    End Sub

    Private Sub _startPoll()
        ' Without a disconnect callback no poll thread is started, and nothing watches the
        ' connection.
        If Not (callbackDisconnectSub Is Nothing) Then
            pollThread = New Thread(AddressOf Me._threadedPoll)
            pollThread.Priority = ThreadPriority.BelowNormal
            pollThread.IsBackground = True
            pollThread.Start(Me)
        End If
    End Sub

    Private Sub _threadedListen(ByVal tcpSock As Object)
        Dim thisClient As clsTcpClient = tcpSock                        'convert to ourself

        Do
            Try
                If thisClient.thisSock.Available > 0 Then                   'is there data to receive?
                    Dim byteRecv() As Byte = {}
                    ReDim byteRecv(thisClient.thisSock.Available - 1)       'size it so it can't have unread data
                    thisClient.thisSock.Receive(byteRecv)                   'read into our buffer

                    ' Only one callback runs per read, and the string callback is checked first.
                    If Not (thisClient.callbackDataRecvStringFunc Is Nothing) Then
                        'convert to text string and return our reply string
                        Dim strRet As String = thisClient.callbackDataRecvStringFunc.Invoke(System.Text.Encoding.ASCII.GetString(byteRecv))
                        ' Nothing means no reply. An empty string sends zero bytes.
                        If Not (strRet Is Nothing) Then
                            Dim byteSend As Byte() = System.Text.Encoding.ASCII.GetBytes(strRet)        'convert to byte array
                            thisClient.thisSock.Send(byteSend, 0, byteSend.Length, SocketFlags.None)    'send our reply
                        End If
                    ElseIf Not (thisClient.callbackDataRecvByteFunc Is Nothing) Then
                        'received a byte array, send to our callback and return an array to be sent back
                        Dim byteRet() As Byte = thisClient.callbackDataRecvByteFunc.Invoke(byteRecv)
                        ' The byte callback must return an array, using an empty one for no reply.
                        If byteRet.Length > 0 Then                                                  'are we sending a reply?
                            thisClient.thisSock.Send(byteRet, 0, byteRet.Length, SocketFlags.None)  'send our reply
                        End If
                    End If
                End If
            Catch ex As SocketException
                ' A reset peer ends this read or reply; the poll thread reports the disconnect.
            End Try
            ' The loop has no exit and ends only when StopListen aborts the thread. The 10 ms
            ' sleep keeps it from spinning.
            Thread.Sleep(LOOP_SLEEP_DELAY)
        Loop
    End Sub

    Private Sub _threadedPoll(ByVal tcpSock As Object)
        Dim thisClient As clsTcpClient = tcpSock                        'convert to ourself

        Do
            ' The callback fires at most once, because the loop exits right after it.
            If Not (thisClient.IsConnected) Then
                If Not (thisClient.callbackDisconnectSub Is Nothing) Then
                    thisClient.callbackDisconnectSub.Invoke(thisClient)
                End If
                Exit Do
            End If
            Thread.Sleep(POLL_SLEEP_DELAY)
        Loop
    End Sub

End Class
