' Stand-in for the pay-per-click web service: starts the unpaid billing responder on 127.0.0.1 and
' keeps it running until the process is ended. Usage: PayPerClickService.exe [port], port 8731 unless
' given. Nothing on the command line makes it answer paid.
Namespace PayPerClickService

    Module basMain

        Public Const DEFAULT_PORT As Integer = 8731

        Sub Main(ByVal args() As String)
            Dim port As Integer = DEFAULT_PORT
            If args.Length > 0 Then
                port = CInt(args(0))
            End If

            Dim service As New BillingService(port)
            service.Start()
            Console.WriteLine("Pay-per-click stand-in answering unpaid at " & service.Url)
            Console.WriteLine("Point the program at it with the Options value PayPerClick_WebService_Url = " & service.Url)
            System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
        End Sub

    End Module

End Namespace
