' Stand-in for OpenNETCF.Drawing.ContentAlignment (the image placement of the device button).
Namespace OpenNETCF.Drawing

    Public Enum ContentAlignment
        MiddleLeft
        MiddleCenter
        MiddleRight
    End Enum

End Namespace
