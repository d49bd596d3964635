' Stands in for SQL Server Compact's SqlCeDataAdapter, handing the work to an SQLite data adapter of Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeDataAdapter
        Implements IDisposable

        Friend Sqlite As SqliteDataAdapter
        'Callers give it their transaction, which SQLite applies to every command of the connection
        Public ReadOnly Property SelectCommand As SqlCeCommand

        Public Sub New(ByVal selectCommandText As String, ByVal connection As SqlCeConnection)
            Dim markers As Integer
            SelectCommand = New SqlCeCommand(selectCommandText, connection)
            Sqlite = New SqliteDataAdapter(New SqliteCommand(SqlCeCommand.ToSqlite(selectCommandText, markers), connection.Sqlite, connection.Transaction))
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Try
                Return Sqlite.Fill(dataSet, srcTable)
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            End Try
        End Function

        'Writes the changed rows with the commands of an SqlCeCommandBuilder made for this adapter
        Public Function Update(ByVal dataTable As DataTable) As Integer
            Try
                Return Sqlite.Update(dataTable)
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.SelectCommand.Dispose()
            Sqlite.Dispose()
        End Sub

    End Class

End Namespace
