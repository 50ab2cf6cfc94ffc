' Wraps one ODBC connection for running SQL text. The constructor stores the connection string and
' creates an unopened connection, ConnectDb opens it, and each query method then builds a one-off
' command while holding a lock on that connection. None of the query methods throws: each catches
' its failure, stores it in LastErrorException and returns Nothing or 0. RunQuery returns the
' nested clsQueryResult, which reads rows from the open data reader by column number or name, and
' closing that reader is up to whoever disposes the result.
Imports System.Data.Odbc

Public Class clsDbConn_ODBC
    Implements IDisposable

    ''' <summary>
    ''' ConnectDb applies this string on every call, so ReConnectDB reopens with the string given to
    ''' the constructor.
    ''' </summary>
    Friend ReadOnly CONN_STR As String = ""

    Public Conn As OdbcConnection = Nothing
    ''' <summary>
    ''' Holds the most recent failure from any method and is not cleared by a later success, so a
    ''' stale exception can remain after a successful call.
    ''' </summary>
    Public LastErrorException As Exception = Nothing
    ''' <summary>
    ''' Command Timeout, in seconds
    ''' </summary>
    ''' <remarks>Default: 60</remarks>
    Public CommandTimeout As Integer = 60

    ''' <summary>
    ''' {0} takes the counted column and {1} takes the table plus any where clause.
    ''' </summary>
    Private Const COUNT_QUERY As String = "select count({0}) from {1}"

    Public Sub New(ConnString As String)
        CONN_STR = ConnString
        _initDBConn()
    End Sub

    ''' <summary>
    ''' The new connection has no connection string yet; ConnectDb sets it just before opening.
    ''' </summary>
    Private Sub _initDBConn()
        Conn = New OdbcConnection()
    End Sub

    ''' <summary>
    ''' The lock is held only while the reader is created, but the returned reader keeps using the
    ''' connection after that. Returns Nothing on failure, so test the result before calling Read.
    ''' </summary>
    Public Function RunQuery(strQuery As String) As clsQueryResult
        Try
            SyncLock Conn
                Dim cmd As New OdbcCommand(strQuery, Conn)
                cmd.CommandTimeout = CommandTimeout
                Dim reader As OdbcDataReader = cmd.ExecuteReader()
                cmd.Dispose()
                cmd = Nothing

                Return New clsQueryResult(reader)
            End SyncLock
        Catch ex As Exception
            LastErrorException = ex
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when the query yields no row or the
    ''' command fails.
    ''' </summary>
    Public Function ExecScalar(strQuery As String) As Object
        Try
            SyncLock Conn
                Dim cmd As New OdbcCommand(strQuery, Conn)
                cmd.CommandTimeout = CommandTimeout
                ExecScalar = cmd.ExecuteScalar()
                cmd.Dispose()
                cmd = Nothing
            End SyncLock
        Catch ex As Exception
            LastErrorException = ex
            ExecScalar = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the driver's affected-row count; a failure also returns 0.
    ''' </summary>
    Public Function ExecNonQuery(strQuery As String) As Integer
        Try
            SyncLock Conn
                Dim cmd As New OdbcCommand(strQuery, Conn)
                cmd.CommandTimeout = CommandTimeout
                ExecNonQuery = cmd.ExecuteNonQuery()
                cmd.Dispose()
                cmd = Nothing
            End SyncLock
        Catch ex As Exception
            LastErrorException = ex
            ExecNonQuery = 0
        End Try
    End Function

    ''' <summary>
    ''' With strTable Orders and strWhere Qty &gt; 5, the text becomes select count(*) from Orders
    ''' where Qty &gt; 5, and an empty strWhere drops the where part. strWhere is inserted as raw
    ''' SQL. A failed ExecScalar returns Nothing, which CType turns into 0. A value that can't
    ''' convert is caught and also gives 0.
    ''' </summary>
    Public Function GetRecordCount(strTable As String, Optional strWhere As String = "", Optional colName As String = "*") As Integer
        Try
            GetRecordCount = CType(ExecScalar(
                                        String.Format(COUNT_QUERY,
                                                      colName,
                                                      strTable + IIf(strWhere = "", "", " where " & strWhere)
                                                     )
                                           ),
                                   Integer)
        Catch ex As Exception
            LastErrorException = ex
            GetRecordCount = 0
        End Try
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal, e.g. O'Brien becomes
    ''' O''Brien. A Nothing input throws.
    ''' </summary>
    Public Shared Function SanitizeText(strInput As String) As String
        Return strInput.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns True only if Open succeeds and the state is then Open. Without a network it fails
    ''' before touching the connection, stores the exception and returns False.
    ''' </summary>
    Public Function ConnectDb() As Boolean
        Try
            ConnectDb = False
            If My.Computer.Network.IsAvailable Then
                If Conn IsNot Nothing Then
                    Conn.ConnectionString = CONN_STR
                    Conn.Open()
                    ConnectDb = IsConnected
                Else
                    Throw New Exception("Unable to create a new connection object.")
                End If
            Else
                Throw New Exception("No internet connectivity available.")
            End If
        Catch ex As Exception
            LastErrorException = ex
            ConnectDb = False
        End Try
    End Function

    ''' <summary>
    ''' Closes and disposes the current connection, swaps in a fresh one and opens it. The result of
    ''' ConnectDb is discarded, so check IsConnected afterwards.
    ''' </summary>
    Public Sub ReConnectDB()
        Dispose()
        _initDBConn()
        ConnectDb()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Conn.Close()
        Conn.Dispose()
    End Sub

    Public ReadOnly Property IsConnected As Boolean
        Get
            Return Conn.State = ConnectionState.Open
        End Get
    End Property


    ''' <summary>
    ''' Wraps one data reader. Each string overload looks up the ordinal on every call and then
    ''' forwards to the matching number overload.
    ''' </summary>
    Public Class clsQueryResult
        Implements IDisposable
        Public thisResult As OdbcDataReader = Nothing

        Public Sub New(objReader As OdbcDataReader)
            thisResult = objReader
        End Sub

        Public Function Read() As Boolean
            Return thisResult.Read()
        End Function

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

        Public Function GetInt16(colnum As Integer) As Int16
            Return thisResult.GetInt16(colnum)
        End Function

        Public Function GetInt16(colname As String) As Int16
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

        Public Function GetDateTime(colnum As Integer) As Date
            Return thisResult.GetDateTime(colnum)
        End Function

        Public Function GetDateTime(colname As String) As Date
            Return GetDateTime(GetOrdinal(colname))
        End Function

        ''' <summary>
        ''' Calls Read iOffset times and ignores the result, so running past the last row is not
        ''' reported; a zero or negative offset does nothing.
        ''' </summary>
        Public Sub Advance(iOffset As Integer)
            Do While iOffset > 0
                Read()
                iOffset -= 1
            Loop
        End Sub

        ''' <summary>
        ''' Closes only the reader; the connection stays open.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            thisResult.Close()
        End Sub
    End Class

End Class
