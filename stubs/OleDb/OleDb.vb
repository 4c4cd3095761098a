' Stand-in for the OLE DB provider (System.Data.OleDb), which Mono does not implement. It declares
' only what the library calls and hands the work to SQLite through Mono.Data.Sqlite: the Data Source
' of the connection string names the SQLite file, and the other keys (Provider, ...) are passed over.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim oBuilder As New Common.DbConnectionStringBuilder()
            oBuilder.ConnectionString = connectionString
            Dim oDataSource As Object = Nothing
            oBuilder.TryGetValue("Data Source", oDataSource)
            Dim oSqliteBuilder As New SqliteConnectionStringBuilder()
            oSqliteBuilder.DataSource = CStr(oDataSource)
            oSqliteBuilder.FailIfMissing = True
            Connection = New SqliteConnection(oSqliteBuilder.ConnectionString)
        End Sub

        Public Sub Open()
            Try
                Connection.Open()
            Catch ex As SqliteException
                Throw OleDbException.FromSqlite(ex)
            End Try
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Connection.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String

        Public Function ExecuteReader() As OleDbDataReader
            Dim oCommand As New SqliteCommand(CommandText, Connection.Connection)
            Try
                Return New OleDbDataReader(oCommand.ExecuteReader())
            Catch ex As SqliteException
                Throw OleDbException.FromSqlite(ex)
            End Try
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly mReader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            mReader = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return mReader.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Try
                Return mReader.Read()
            Catch ex As SqliteException
                Throw OleDbException.FromSqlite(ex)
            End Try
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return mReader.GetValue(ordinal)
            End Get
        End Property

        ''' <summary>
        ''' A name that the row lacks throws IndexOutOfRangeException, as a data reader does.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mReader(name)
            End Get
        End Property

        Public Sub Close()
            mReader.Close()
        End Sub
    End Class

    ''' <summary>
    ''' ErrorCode is E_FAIL (-2147467259) for a database file that is missing, locked or busy, and
    ''' DB_E_ERRORSINCOMMAND (-2147217900) for an error in the SQL, as OLE DB reports them.
    ''' </summary>
    Public NotInheritable Class OleDbException
        Inherits Runtime.InteropServices.ExternalException

        Private Sub New(ByVal message As String, ByVal errorCode As Integer)
            MyBase.New(message, errorCode)
        End Sub

        Friend Shared Function FromSqlite(ByVal ex As SqliteException) As OleDbException
            Select Case ex.ErrorCode
                Case SQLiteErrorCode.CantOpen, SQLiteErrorCode.Busy, SQLiteErrorCode.Locked
                    Return New OleDbException(ex.Message, -2147467259)
                Case Else
                    Return New OleDbException(ex.Message, -2147217900)
            End Select
        End Function
    End Class

End Namespace
