' Wraps one SqlConnection and runs text SQL on it, recording failures in LastErrorException
' instead of throwing. The constructor only creates an unopened connection, so ConnectDb must
' succeed before any command method is used, and ReConnectDB rebuilds and reopens it with the same
' connection string. RunQuery, ExecScalar and ExecNonQuery each lock on Conn and apply
' CommandTimeout to a fresh command. RunQuery returns a clsQueryResult whose reader stays open on
' the connection, so it should be disposed before the next command runs.
Imports System.Data.SqlClient

Public Class clsSqlClient
    Implements IDisposable

    ''' <summary>
    ''' {0} is the counted column, and {1} is the table name with any where clause appended.
    ''' </summary>
    Private Const COUNT_QUERY As String = "select count({0}) from {1}"

    ''' <summary>
    ''' Set only by the constructor and reused by every ConnectDb call, including the one inside
    ''' ReConnectDB.
    ''' </summary>
    Friend ReadOnly CONN_STR As String = ""
    Public Conn As SqlConnection = Nothing
    ''' <summary>
    ''' Holds the most recent exception caught by any method and is never cleared on success, so
    ''' check it right after a failing return.
    ''' </summary>
    Public LastErrorException As Exception = Nothing

    ''' <summary>
    ''' In seconds and copied onto each new command, so a change affects only later calls.
    ''' </summary>
    Public CommandTimeout As Integer = 60
#Region "      INIT"

    Public Sub New(ConnString As String)
        CONN_STR = ConnString
        _initDBConn()
    End Sub

    Private Sub _initDBConn()
        Conn = New SqlConnection()
    End Sub

#End Region

#Region "      CMD"

    ''' <summary>
    ''' Returns Nothing on failure. The lock is released on return while the reader remains open on
    ''' Conn.
    ''' </summary>
    Public Function RunQuery(strQuery As String) As clsQueryResult
        Try
            SyncLock Conn
                Dim cmd As New SqlCommand(strQuery, Conn)
                cmd.CommandTimeout = CommandTimeout
                Dim rdr As SqlDataReader = cmd.ExecuteReader()
                ' Disposing the command does not close the reader it produced.
                cmd.Dispose()
                Return New clsQueryResult(rdr)
            End SyncLock
        Catch ex As Exception
            LastErrorException = ex
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing both on failure and when the query yields no rows.
    ''' </summary>
    Public Function ExecScalar(strQuery As String) As Object
        Try
            SyncLock Conn
                Dim cmd As New SqlCommand(strQuery, Conn)
                cmd.CommandTimeout = CommandTimeout
                Dim rv As Object = cmd.ExecuteScalar()
                cmd.Dispose()
                Return rv
            End SyncLock
        Catch ex As Exception
            LastErrorException = ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns 0 on failure, which is the same value as a statement that affected no rows, so
    ''' compare LastErrorException to tell them apart.
    ''' </summary>
    Public Function ExecNonQuery(strQuery As String) As Integer
        Try
            SyncLock Conn
                Dim cmd As New SqlCommand(strQuery, Conn)
                cmd.CommandTimeout = CommandTimeout
                Dim rv As Integer = cmd.ExecuteNonQuery()
                cmd.Dispose()
                Return rv
            End SyncLock
        Catch ex As Exception
            LastErrorException = ex
        End Try
        Return 0
    End Function

    Public Function GetRecordCount(strTable As String, Optional strWhere As String = "", Optional colName As String = "*") As Integer
        Try
            ' For example, ("Users", "Age > 30") gives "select count(*) from Users where Age >
            ' 30", and an empty strWhere drops the clause.
            Dim strQuery As String = String.Format(COUNT_QUERY, colName, strTable + IIf(strWhere = "", "", " where " & strWhere))
            ' A failed ExecScalar returns Nothing, which CInt turns into 0, with the error already
            ' recorded.
            Return CInt(ExecScalar(strQuery))
        Catch ex As Exception
            LastErrorException = ex
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' For example, "it's 50%" becomes "it''s 50%". Nothing as input throws.
    ''' </summary>
    Public Shared Function SanitizeText(strInput As String) As String
        Return strInput.Replace("'", "''")
    End Function

#End Region

#Region "      Conn"

    ''' <summary>
    ''' Returns False when the network is unavailable, when the open fails or when the connection
    ''' does not end up Open.
    ''' </summary>
    Public Function ConnectDb() As Boolean
        Try
            If Not My.Computer.Network.IsAvailable Then
                Throw New Exception("No internet connectivity available.")
            End If

            If Conn Is Nothing Then Throw New Exception("Unable to create a new connection object.")

            Conn.ConnectionString = CONN_STR
            Conn.Open()

            Return IsConnected
        Catch ex As Exception
            LastErrorException = ex
        End Try

        Return False
    End Function


    Public Sub ReConnectDB()
        ' Closes the old connection first. The result of ConnectDb is discarded, so check
        ' IsConnected afterwards.
        Dispose()
        _initDBConn()

        ConnectDb()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Conn.Close()
        Conn.Dispose()
    End Sub

    Public ReadOnly Property IsConnected() As Boolean
        Get
            Return Conn.State = ConnectionState.Open
        End Get
    End Property

#End Region

#Region "      Child Class"
    Public Class clsQueryResult
        Implements IDisposable

        Public thisResult As SqlDataReader = Nothing

        Public Sub New(objReader As SqlDataReader)
            thisResult = objReader
        End Sub

        ''' <summary>
        ''' Must be called once before reading the first row, and returns False past the last row.
        ''' </summary>
        Public Function Read() As Boolean
            Return thisResult.Read()
        End Function

#Region "      GETTER TYPES"
        ''' <summary>
        ''' Throws when no column has that name. The by-name getters below call it on every access.
        ''' </summary>
        Public Function GetOrdinal(colname As String) As Integer
            Return thisResult.GetOrdinal(colname)
        End Function
        Public Function GetName(colnum As Integer) As String
            Return thisResult.GetName(colnum)
        End Function

        Public Function GetString(colnum As Integer) As String
            Return thisResult.GetString(colnum)
        End Function
        Public Function GetString(colname As String) As String
            Return GetString(GetOrdinal(colname))
        End Function

        Public Function GetValue(colnum As Integer) As Object
            Return thisResult.GetValue(colnum)
        End Function
        Public Function GetValue(colname As String) As Object
            Return GetValue(GetOrdinal(colname))
        End Function

        Public Function GetInt16(colnum As Integer) As Short
            Return thisResult.GetInt16(colnum)
        End Function
        Public Function GetInt16(colname As String) As Short
            Return GetInt16(GetOrdinal(colname))
        End Function

        Public Function GetInt32(colnum As Integer) As Integer
            Return thisResult.GetInt32(colnum)
        End Function
        Public Function GetInt32(colname As String) As Integer
            Return GetInt32(GetOrdinal(colname))
        End Function

        Public Function GetByte(colnum As Integer) As Byte
            Return thisResult.GetByte(colnum)
        End Function
        Public Function GetByte(colname As String) As Byte
            Return GetByte(GetOrdinal(colname))
        End Function

        Public Function GetBoolean(colnum As Integer) As Boolean
            Return thisResult.GetBoolean(colnum)
        End Function
        Public Function GetBoolean(colname As String) As Boolean
            Return GetBoolean(GetOrdinal(colname))
        End Function

        Public Function GetDateTime(colnum As Integer) As DateTime
            Return thisResult.GetDateTime(colnum)
        End Function
        Public Function GetDateTime(colname As String) As DateTime
            Return GetDateTime(GetOrdinal(colname))
        End Function
#End Region


        ''' <summary>
        ''' Calls Read iOffset times regardless of its result, so a zero or negative offset does
        ''' nothing and skipping past the end just leaves the reader exhausted.
        ''' </summary>
        Public Sub Advance(iOffset As Integer)
            Do While iOffset > 0
                Me.Read()
                iOffset -= 1
            Loop
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Closing the reader frees Conn for further commands.
            Me.thisResult.Close()
        End Sub
    End Class
#End Region

End Class
