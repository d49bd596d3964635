' Stands in for SQL Server Compact's SqlCeEngine: the .sdf file is an SQLite file made through Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeEngine
        Implements IDisposable

        Private mFile As String

        Public Sub New(ByVal connectionString As String)
            mFile = FileOf(connectionString)
        End Sub

        'Creates the empty database file; an existing file is refused, not overwritten
        Public Sub CreateDatabase()
            If IO.File.Exists(mFile) Then Throw New SqlCeException("The database file already exists: " & mFile)
            SqliteConnection.CreateFile(mFile)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        'The file named by "Data Source" with slashes for backslashes; every other key (the password) is dropped
        Friend Shared Function FileOf(ByVal connectionString As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim pos As Integer = part.IndexOf("="c)
                If pos > 0 AndAlso part.Substring(0, pos).Trim.ToLower = "data source" Then
                    Return part.Substring(pos + 1).Trim.Replace("\", "/")
                End If
            Next
            Throw New SqlCeException("No Data Source in the connection string.")
        End Function

    End Class

End Namespace
