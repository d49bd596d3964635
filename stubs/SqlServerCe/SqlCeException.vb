' Stands in for SQL Server Compact's SqlCeException: SQLite errors from Mono.Data.Sqlite reach the callers as this.
Namespace System.Data.SqlServerCe

    Public Class SqlCeException
        Inherits Exception

        Public Sub New(ByVal message As String, Optional ByVal inner As Exception = Nothing)
            MyBase.New(message, inner)
        End Sub

    End Class

End Namespace
