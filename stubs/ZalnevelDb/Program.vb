' Stand-in for the host's SQL Server database: starts the TDS listener on 127.0.0.1.
' Usage: ZalnevelDb.exe <port> [working copy] [--reset]
Imports System.IO

Namespace ZalnevelDb

    Module Program
        Sub Main(args As String())
            Dim here = AppDomain.CurrentDomain.BaseDirectory
            Dim working = If(args.Length > 1 AndAlso Not args(1).StartsWith("--"), args(1), Path.Combine(here, "zalnevel.json"))
            Dim db As New Database(working, Path.Combine(here, "seed.json"), args.Contains("--reset"))
            Dim server As New TdsServer(Integer.Parse(args(0)), db)
            server.Start()
            Console.WriteLine("Zalnevel database stand-in listening on 127.0.0.1:" & server.Port)
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Sub
    End Module

End Namespace
