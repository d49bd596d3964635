' Stand-in for OpenNETCF.GuidEx (GUID creation on the device), handing on to System.Guid.
Namespace OpenNETCF

    Public Class GuidEx

        Public Shared Function NewGuid() As System.Guid
            Return System.Guid.NewGuid()
        End Function

    End Class

End Namespace
