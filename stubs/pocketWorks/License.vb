' Stand-in for pocketWorks.dev.License (the maker's licence library): it never registers and refuses every key.
Namespace pocketWorks.dev

    Public Class License

        ''' <summary>The company, product and key bytes are taken and left unread.</summary>
        Public Sub New(ByVal company As String, ByVal product As String, ByVal keyData As Byte())
        End Sub

        ''' <summary>Always False: this stand-in holds no licence.</summary>
        Public ReadOnly Property REGISTERED() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>The device owner, here the name of the user running the program.</summary>
        Public ReadOnly Property OWNER_NAME() As String
            Get
                Return System.Environment.UserName
            End Get
        End Property

        ''' <summary>Refuses every key.</summary>
        Public Function Register(ByVal key As String) As Boolean
            Return False
        End Function

        ''' <summary>There is no licence to remove.</summary>
        Public Sub UnRegister()
        End Sub

    End Class

End Namespace
