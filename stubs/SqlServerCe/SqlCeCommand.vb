' Stands in for SQL Server Compact's SqlCeCommand, handing the work to SQLite through Mono.Data.Sqlite.
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeCommand
        Implements IDisposable

        Public Property CommandText As String = ""
        Public Property CommandType As Global.System.Data.CommandType = Global.System.Data.CommandType.Text
        Public Property Connection As SqlCeConnection
        'SQLite runs every command of a connection inside its open transaction, whether given or not
        Public Property Transaction As SqlCeTransaction
        'Kept when CommandText changes, as callers reuse them for the next statement
        Public ReadOnly Property Parameters As New SqlCeParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = NewSqliteCommand()
                Try
                    Return cmd.ExecuteNonQuery()
                Catch ex As SqliteException
                    Throw New SqlCeException(ex.Message, ex)
                End Try
            End Using
        End Function

        'Nothing when there is no row, DBNull for a NULL value
        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = NewSqliteCommand()
                Try
                    Return cmd.ExecuteScalar()
                Catch ex As SqliteException
                    Throw New SqlCeException(ex.Message, ex)
                End Try
            End Using
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Function ExecuteReader(ByVal behavior As CommandBehavior) As SqlCeDataReader
            Dim cmd As SqliteCommand = NewSqliteCommand()
            Try
                Return New SqlCeDataReader(cmd.ExecuteReader(behavior), cmd)
            Catch ex As SqliteException
                cmd.Dispose()
                Throw New SqlCeException(ex.Message, ex)
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        'A fresh SQLite command for every execution, so a reader still open on an earlier one is
        'left alone. It runs inside the connection's open transaction.
        Private Function NewSqliteCommand() As SqliteCommand
            Dim markers As Integer
            Dim cmd As New SqliteCommand(ToSqlite(CommandText, markers), Connection.Sqlite, Connection.Transaction)
            For i As Integer = 0 To Parameters.List.Count - 1
                Dim p As SqlCeParameter = Parameters.List(i)
                'The n-th "?" takes the n-th parameter, whatever its name
                cmd.Parameters.Add(New SqliteParameter(If(i < markers, "@p__" & i, p.Name), p.Value))
            Next
            Return cmd
        End Function

        'Turns the SQL of the callers into SQL that SQLite reads the same way: "?" markers become
        '@p__0, @p__1, ...; in CREATE TABLE, GetDate() becomes the local time, a datetime default
        'of '' becomes 1900-01-01 and text columns compare case-insensitively.
        Friend Shared Function ToSqlite(ByVal sql As String, ByRef markers As Integer) As String
            Dim text As New StringBuilder
            Dim quoted As Boolean = False
            markers = 0
            For Each c As Char In sql
                If c = "'"c Then quoted = Not quoted
                If c = "?"c And Not quoted Then
                    text.Append("@p__" & markers)
                    markers += 1
                Else
                    text.Append(c)
                End If
            Next
            sql = text.ToString
            If Regex.IsMatch(sql, "^\s*CREATE\s+TABLE\b", RegexOptions.IgnoreCase) Then
                sql = Regex.Replace(sql, "\bGetDate\s*\(\s*\)", "(datetime('now','localtime'))", RegexOptions.IgnoreCase)
                sql = Regex.Replace(sql, "\b(datetime\s+DEFAULT\s+)''", "$1'1900-01-01 00:00:00'", RegexOptions.IgnoreCase)
                sql = Regex.Replace(sql, "\b(nvarchar\s*\(\s*\d+\s*\)|ntext)", "$1 COLLATE NOCASE", RegexOptions.IgnoreCase)
            End If
            Return sql
        End Function

    End Class

End Namespace
