Imports System.Net
Imports System.IO

Public Class cls_Update

    Public Function GetFile(ByVal reqFile As String, ByVal retFile As String) As Boolean


        Try
            Dim req As HttpWebRequest = WebRequest.Create(reqFile)
            Dim resp As HttpWebResponse = req.GetResponse()
            Dim stream As Stream = resp.GetResponseStream
            Dim totalBytes(100000) As Byte

            Dim numBytesToRead As Integer = totalBytes.Length()
            Dim numBytesRead As Integer = 0

            frmUpdate.ProgressBarEx1.Value = 30

            While numBytesToRead > 0
                ' Read may return anything from 0 to numBytesToRead.
                Dim n As Integer = stream.Read(totalBytes, numBytesRead, numBytesToRead)

                ' The end of the file is reached.
                If n = 0 Then Exit While

                ' Zählen der bisher gelesenen Bytes und bis zum Ende noch offenen Bytes.
                numBytesRead += n
                numBytesToRead -= n
                ' A full buffer is doubled, so that a file of any size is read to its end.
                If numBytesToRead = 0 Then
                    ReDim Preserve totalBytes(totalBytes.Length * 2 - 1)
                    numBytesToRead = totalBytes.Length - numBytesRead
                End If
                frmUpdate.ProgressBarEx1.Value = 60
            End While

            ' Hier wird die gelesene Datei lokal gespeichert.
            Dim SaveFile As New FileStream(retFile, FileMode.Create, FileAccess.Write)
            SaveFile.Write(totalBytes, 0, numBytesRead)
            stream.Close()
            SaveFile.Close()
            frmUpdate.ProgressBarEx1.Value = 100
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
End Class
