' Stand-in for the CRM web service that FirstClassLibrary calls: the command line that starts it.
' Usage: AppFxServer.exe PORT SEEDFILE USER PASSWORD
Module Program
    Function Main(ByVal args As String()) As Integer
        If args.Length <> 4 Then
            Console.Error.WriteLine("usage: AppFxServer.exe PORT SEEDFILE USER PASSWORD")
            Return 2
        End If
        Dim service As New StandInService(args(1), args(2), args(3))
        service.Start(Integer.Parse(args(0)))
        Console.WriteLine("Serving http://127.0.0.1:{0}/AppFxWebService.asmx until stopped", args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function
End Module
