''' <summary>
''' Loads a product's localized texts from an XML file beside the executing assembly, named
''' ProductName.LANGUAGEID.xml, and falls back to the EN file if that read fails. getMessage then
''' reads the TextID column of the first table's first row, turns NEWLINE markers into CRLF, and
''' returns marker strings when loading or lookup failed.
''' </summary>
Public Class cls_LanguageText

    Private dsetData As System.Data.DataSet
    Private strFileName As String
    Private LanguageID As String
    Private boolError As Boolean

    Public Sub New(ByVal ProductName As String)
        LanguageID = modMain.LanguageID
        strFileName = AppPath() & "\" & ProductName & "." & LanguageID.ToUpper & ".xml"
        dsetData = New System.Data.DataSet(ProductName)
        Try
            dsetData.ReadXml(strFileName)
        Catch ex As Exception
            Try
                dsetData.ReadXml(AppPath() & "\" & ProductName & ".EN.xml")
                ' Records the fallback in the shared setting, so instances created later load EN
                ' directly.
                modMain.LanguageID = "EN"
            Catch ex2 As Exception
                MessageBox.Show(ex2.Message)
                boolError = True
            End Try
        End Try
    End Sub

    Public Function getMessage(ByVal TextID As String) As String
        If boolError Then Return "***ERR LANG***"
        Dim dt As System.Data.DataTable = dsetData.Tables(0)
        Try
            ' Each text is a column of the first row, so an unknown TextID or an empty table
            ' throws and yields the position error.
            Dim temp As String = CStr(dt.Rows(0)(TextID))
            temp = temp.Replace("NEWLINE", ControlChars.CrLf)
            Return temp
        Catch ex As Exception
            Return "***ERR POS***"
        End Try
    End Function

    Private Shared Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase).LocalPath)
    End Function

End Class
