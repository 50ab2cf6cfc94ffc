Imports System.Net, System.Net.Sockets, System.Threading

''' <summary>
''' Accepts TCP connections on a background thread and wraps each one in clsTcpClient. Clients
''' are kept in Clients, keyed by their remote endpoint text.
''' </summary>
Public Class clsTcpServer
    Implements IDisposable

    Public Delegate Sub TcpServerNewClientSub(ByVal newClient As clsTcpClient)
    Public Delegate Sub TcpServerClientDisconnectSub(ByVal thisClient As clsTcpClient)

    Public Clients As New Collection
    ''' <summary>
    ''' Zero or less means there is no client limit.
    ''' </summary>
    Public MaxClients As Integer = 0
    Public Const DefaultMaxClients As Integer = 0

    Private thisSock As Socket
    Private thisListener As TcpListener                 'gets new connected clients on it's own thread
    Private thisThread As Thread                        'this server's thread
    Private callbackNewClientSub As TcpServerNewClientSub
    Private callbackDisconnectSub As TcpServerClientDisconnectSub
    Private accepting As Boolean                        'an accept thread has not yet taken its connection
    Private ReadOnly lock_object As New Object          'guards Clients, which the accept and poll threads change
    Private Const SOCKET_RECV_TIMEOUT As Integer = 2000
    Private Const SOCKET_SEND_TIMEOUT As Integer = 2000
    Private Const LOOP_SLEEP_DELAY As Integer = 10

    Public Sub New(ByVal ip As String, ByVal port As Integer, Optional ByVal max_clients As Integer = DefaultMaxClients, Optional ByVal clientDisconnectCallback As TcpServerClientDisconnectSub = Nothing)
        MaxClients = max_clients
        callbackDisconnectSub = clientDisconnectCallback
        ' Connections come from thisListener. This socket only gets options set here and is
        ' closed in Dispose.
        thisSock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        thisSock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, SOCKET_RECV_TIMEOUT)
        thisSock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.SendTimeout, SOCKET_SEND_TIMEOUT)
        thisListener = New TcpListener(IPAddress.Parse(ip), port)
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

    Public Sub StartListener(ByVal newClientCallback As TcpServerNewClientSub)
        If thisThread Is Nothing Then
            callbackNewClientSub = newClientCallback
            ' The listener starts before the thread, so Pending is valid on the first pass of
            ' the loop.
            thisListener.Start()        'ask base class to listen for connections
            'start our own thread
            thisThread = New Thread(AddressOf Me._threadedListener)
            thisThread.Priority = ThreadPriority.BelowNormal
            thisThread.IsBackground = True
            thisThread.Start()
        End If
    End Sub

    Public Sub StopListener()
        If Not (thisThread Is Nothing) Then
            thisThread.Abort()                  'make our work thread go away
            thisThread = Nothing
            thisListener.Stop()                 'ask base class to stop listening for connections
        End If
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Collection is 1-based, so Item(Count) is the last client. It leaves the table before
        ' Dispose stops its poll thread.
        Do While Clients.Count > 0
            Dim thisClient As clsTcpClient
            SyncLock lock_object
                thisClient = Clients.Item(Clients.Count)
                Clients.Remove(thisClient.ToString)
            End SyncLock
            thisClient.Dispose()
        Loop

        Me.StopListener()
        thisSock.Close()
    End Sub

    Public Sub _threadedListener()
        Do While Me.IsListening
            'resolve "if" statement for multiple conditions; one accept thread at a time, so a
            'connection still pending after a pass does not start another
            If (MaxClients <= 0 OrElse Clients.Count < MaxClients) AndAlso Not accepting AndAlso thisListener.Pending Then
                Try     'create a worker thread to handle this new client while we look for more
                    Dim connThread As New Thread(AddressOf Me._threadedAccept)
                    connThread.IsBackground = True
                    connThread.Priority = ThreadPriority.AboveNormal
                    accepting = True
                    connThread.Start()
                    connThread = Nothing
                Catch
                End Try
            End If
            Thread.Sleep(LOOP_SLEEP_DELAY)
        Loop
    End Sub

    Private Sub _threadedAccept()
        Try
            Dim newClient As clsTcpClient = Nothing
            ' The accepted socket's remote endpoint text becomes the key. A duplicate key
            ' throws, and the Catch below drops that client from the table.
            newClient = New clsTcpClient(thisListener.AcceptSocket, AddressOf Me._clientDisconnectCallback)     'accept it and start listening
            If Not (newClient Is Nothing) Then
                SyncLock lock_object
                    Clients.Add(newClient, newClient.ToString)
                End SyncLock
                If Not (callbackNewClientSub Is Nothing) Then
                    callbackNewClientSub.Invoke(newClient)
                End If
            End If
        Catch       'sometimes this is already gone before we get to it
        Finally
            accepting = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the client's poll thread. It removes the client by the same key used when it was
    ''' added, if it is there, and closes it after the callback.
    ''' </summary>
    Private Sub _clientDisconnectCallback(ByVal thisClient As clsTcpClient)
        SyncLock lock_object
            If Clients.Contains(thisClient.ToString) Then Clients.Remove(thisClient.ToString)
        End SyncLock
        If Not (callbackDisconnectSub Is Nothing) Then
            callbackDisconnectSub.Invoke(thisClient)
        End If
        thisClient.Dispose()
    End Sub

End Class
