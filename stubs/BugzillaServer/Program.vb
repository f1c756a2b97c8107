' Starts the Bugzilla stand-in server (see BugzillaStandIn.vb) from the command line:
'   BugzillaServer.exe port path login password "product=component[;component...]" [...]
Imports System.Threading

Module Program

    Sub Main(ByVal args As String())
        If args.Length < 5 Then
            Console.Error.WriteLine("Usage: BugzillaServer.exe port path login password ""product=component[;component...]"" [...]")
            Environment.Exit(2)
        End If
        Dim products As New Dictionary(Of String, String())
        For Each product As String In args.Skip(4)
            Dim parts As String() = product.Split("="c)
            products(parts(0)) = parts(1).Split(";"c)
        Next
        Dim server As New BugzillaStandIn(CInt(args(0)), args(1), args(2), args(3), products)
        server.Start()
        Console.WriteLine("Bugzilla stand-in listening at http://localhost:{0}{1}/xmlrpc.cgi", args(0), args(1).TrimEnd("/"c))
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
