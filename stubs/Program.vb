' Starts the stand-ins of the two outside services (the SOAP invoice service and the cloud
' REST API) on this machine: stubs.exe [port] [api_key] [secret]. Not the real services.
Module Program

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8080)
        Dim server As New StubServer(port, If(args.Length > 1, args(1), Nothing), If(args.Length > 2, args(2), Nothing))
        server.Start()
        Console.WriteLine("Stand-in listening on http://localhost:" & port & "/ (Ctrl+C stops it)")
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
