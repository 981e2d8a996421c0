' Starts the SQL Server stand-in: SqlServerStub <port> <schema file>.
Module Program
    Sub Main(args As String())
        Call New TdsServer(CInt(args(0)), args(1)).Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
