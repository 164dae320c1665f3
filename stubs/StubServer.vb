' Stand-in host for the two outside services: one HttpListener on http://localhost:<port>/ that
' hands /customer/api/… to the cloud REST API stand-in and every other POST to the SOAP invoice
' service stand-in. Requests are answered one at a time, so the stand-ins need no locking.
Public Class StubServer

    Public ReadOnly Invoices As New InvoiceServiceStub()
    Public ReadOnly Cloud As CloudApiStub
    Private ReadOnly listener As New HttpListener()

    Public Sub New(port As Integer, apiKey As String, secret As String)
        Cloud = New CloudApiStub(apiKey, secret)
        listener.Prefixes.Add("http://localhost:" & port & "/")
    End Sub

    Public Sub Start()
        listener.Start()
        Dim worker As New Thread(AddressOf Serve)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Private Sub Serve()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim body As String
            Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                body = reader.ReadToEnd()
            End Using
            Dim path As String = context.Request.Url.AbsolutePath
            Dim reply As String
            If path.StartsWith("/customer/api/") Then
                reply = Cloud.Answer(path.Substring("/customer/api/".Length), context.Request.Headers("signature"), body)
                context.Response.ContentType = "application/json; charset=utf-8"
            Else
                Dim status As Integer = 200
                reply = Invoices.Answer(body, status)
                context.Response.StatusCode = status
                context.Response.ContentType = "text/xml; charset=utf-8"
            End If
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(reply)
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

End Class
