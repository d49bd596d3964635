' Stand-in for the results server behind frm_Update's URL: serves the requested .Cres file from its files folder on 127.0.0.1.
' Start: mono ResultsServer.exe [port]; the program reaches it with http_proxy=http://127.0.0.1:<port>.
Imports System.IO
Imports System.Net

Public Module ResultsServer

    Public Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8080)
        Start(port, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "files"))
        Console.WriteLine("Results server on 127.0.0.1:" & port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ' Serves until the listener is stopped.
    Public Function Start(ByVal port As Integer, ByVal folder As String) As HttpListener
        Dim listener As New HttpListener()
        ' A request through the proxy names the results server's host, which Mono's listener takes
        ' only with a wildcard prefix (listening on every address); other machines are refused.
        listener.Prefixes.Add("http://+:" & port & "/")
        listener.Start()
        Dim worker As New Threading.Thread(Sub() Serve(listener, folder))
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As HttpListener, ByVal folder As String)
        While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            ' The request names the file at the end of its path, whatever the host it was sent for.
            Dim name As String = Path.Combine(folder, Path.GetFileName(context.Request.Url.AbsolutePath))
            If Not IPAddress.IsLoopback(context.Request.RemoteEndPoint.Address) Then
                context.Response.StatusCode = 403
            ElseIf File.Exists(name) Then
                Dim data() As Byte = File.ReadAllBytes(name)
                context.Response.ContentLength64 = data.Length
                context.Response.OutputStream.Write(data, 0, data.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        End While
    End Sub

End Module
