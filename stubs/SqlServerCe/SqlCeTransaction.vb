' Stands in for SQL Server Compact's SqlCeTransaction, handing the work to an SQLite transaction of Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeTransaction
        Implements IDisposable

        Private mConnection As SqlCeConnection
        Private mSqlite As SqliteTransaction

        Friend Sub New(ByVal connection As SqlCeConnection, ByVal sqlite As SqliteTransaction)
            mConnection = connection
            mSqlite = sqlite
        End Sub

        Public Sub Commit()
            Try
                mSqlite.Commit()
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            Finally
                Ended()
            End Try
        End Sub

        Public Sub Rollback()
            Try
                mSqlite.Rollback()
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            Finally
                Ended()
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mSqlite.Dispose()
            Ended()
        End Sub

        ''' <summary>
        ''' This is stub-only bookkeeping: once it runs, the connection stops handing this
        ''' transaction to new commands, and their statements then run outside any transaction.
        ''' </summary>
        Private Sub Ended()
            If mConnection.Transaction Is mSqlite Then mConnection.Transaction = Nothing
        End Sub

    End Class

End Namespace
