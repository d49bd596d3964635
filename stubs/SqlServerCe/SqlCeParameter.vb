' Stands in for SQL Server Compact's SqlCeParameter and its collection; SqlCeCommand hands them on to Mono.Data.Sqlite.
Imports System.Collections.Generic

Namespace System.Data.SqlServerCe

    Public Class SqlCeParameter

        ''' <summary>
        ''' Not public, unlike the real ParameterName; SqlCeCommand reads it only past the last "?"
        ''' marker.
        ''' </summary>
        Friend Name As String = ""
        Public Property Value As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal value As Object)
            Name = parameterName
            Me.Value = value
        End Sub

    End Class

    Public Class SqlCeParameterCollection

        Friend List As New List(Of SqlCeParameter)

        Public Function Add(ByVal value As SqlCeParameter) As SqlCeParameter
            List.Add(value)
            Return value
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlCeParameter
            Return Add(New SqlCeParameter(parameterName, value))
        End Function

        Public Sub Clear()
            List.Clear()
        End Sub

    End Class

End Namespace
