' Starts the stand-in for the update and error-report hosts: HostStandIn.exe VERSION FOLDER [PREFIX]
Module Program
    Sub Main(ByVal args As String())
        If args.Length < 2 Then
            Console.WriteLine("Usage: HostStandIn.exe VERSION FOLDER [PREFIX]")
            Environment.Exit(2)
        End If
        Dim server As New StandInServer(args(0), args(1), If(args.Length > 2, args(2), "http://*:80/"))
        server.Start()
        Console.WriteLine("Answering version " & args(0) & "; reports go to " & args(1))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
