' Starts the stand-in for Microsoft SQL Server (see TdsServer.vb):
'   SqlServer.exe [port] [dataFolder] [NAME=script.sql ...]
Module Program
    Sub Main(args As String())
        Dim port = If(args.Length > 0, CInt(args(0)), 1433)
        Dim folder = If(args.Length > 1, args(1), "./data")
        Dim server As New TdsServer(port, folder, args.Skip(2).ToArray())
        server.Start()
        Console.WriteLine("listening on 127.0.0.1:" & server.Port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
