' Stand-in for the fiscal printer: starts FiscalPrinter on 127.0.0.1 and runs until it is stopped.
' FiscalPrinter.exe [--port 9100] [--journal journal.txt] [--rt 1111] [--pending 0]
'   --rt       the RT flags: keys generated, census, activated, in service ("1111": in service)
'   --pending  closures not yet sent to the AE server
Module Program
    Sub Main(ByVal args As String())
        Dim port As Integer = 9100
        Dim journal As String = "journal.txt"
        Dim rt As String = "1111"
        Dim pending As Integer = 0
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--journal" : journal = args(i + 1)
                Case "--rt" : rt = args(i + 1)
                Case "--pending" : pending = CInt(args(i + 1))
            End Select
        Next
        Dim printer As New FiscalPrinter(port, journal, rt, pending)
        printer.Start()
        Console.WriteLine("Fiscal printer stand-in listening on 127.0.0.1:" & port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
