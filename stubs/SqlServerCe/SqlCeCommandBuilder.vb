' Stands in for SQL Server Compact's SqlCeCommandBuilder, handing the work to an SQLite command builder of Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeCommandBuilder

        Private mSqlite As SqliteCommandBuilder

        'Gives the adapter the INSERT, UPDATE and DELETE commands derived from its SELECT
        Public Sub New(ByVal adapter As SqlCeDataAdapter)
            mSqlite = New SqliteCommandBuilder(adapter.Sqlite)
        End Sub

    End Class

End Namespace
