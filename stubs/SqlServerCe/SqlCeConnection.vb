' Stands in for SQL Server Compact's SqlCeConnection, handing the work to SQLite through Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection

        Public Property ConnectionString As String = ""

        Friend Sqlite As SqliteConnection
        'The open transaction; every command of this connection runs inside it
        Friend Transaction As SqliteTransaction

        Public Sub Open()
            Dim builder As New SqliteConnectionStringBuilder
            builder.DataSource = SqlCeEngine.FileOf(ConnectionString)
            builder.FailIfMissing = True
            Sqlite = New SqliteConnection(builder.ConnectionString)
            Try
                Sqlite.Open()
            Catch ex As SqliteException
                Sqlite = Nothing
                Throw New SqlCeException(ex.Message, ex)
            End Try
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Close()
            If Sqlite Is Nothing Then Exit Sub
            Sqlite.Close()
            Sqlite = Nothing
            Transaction = Nothing
        End Sub

        Public Function BeginTransaction() As SqlCeTransaction
            Try
                ' Before Open, Sqlite is Nothing and this line throws NullReferenceException, not
                ' the InvalidOperationException of SQL Server Compact.
                Transaction = Sqlite.BeginTransaction()
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            End Try
            Return New SqlCeTransaction(Me, Transaction)
        End Function

    End Class

End Namespace
