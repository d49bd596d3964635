' Stands in for SQL Server Compact's SqlCeDataReader, reading the rows of an SQLite reader of Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeDataReader
        Implements IDisposable

        Private mReader As SqliteDataReader
        Private mCommand As SqliteCommand

        Friend Sub New(ByVal reader As SqliteDataReader, ByVal command As SqliteCommand)
            mReader = reader
            mCommand = command
        End Sub

        Public Function Read() As Boolean
            Try
                Return mReader.Read()
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            End Try
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mReader.GetValue(mReader.GetOrdinal(name))
            End Get
        End Property

        'Closing the reader also ends the SQLite command that was made for it
        Public Sub Close()
            mReader.Close()
            mCommand.Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

End Namespace
