''' <summary>Jobs 6-16: commands of a point-of-sale program, through ItalDDEServer, TimerProcessaComandi and ParseCmd.</summary>
<Collection("printer")>
Public Class DdeJobs
    ''' <summary>
    ''' Day, month and two-digit year with no separators, the form in which the document references
    ''' of the 7101 commands below carry today's date.
    ''' </summary>
    Private ReadOnly Today As String = Date.Now.ToString("ddMMyy")

    <Fact>
    Public Sub EachBracketRunsInOrderAndAFailingCommandIsReported()
        Start()
        ' The PLU bracket has no fields and is expected to fail on its own, while the brackets
        ' before and after it still reach the printer; DISP pads CIAO with 36 spaces to a
        ' 40-character display line.
        Dde("[DRW][PLU][DISP,CIAO]")
        Assert.Equal({"70081", "7007CIAO" & Space(36)}, Commands())
        Assert.Contains("ERRORE durante elaborazione del comando PLU", NoGuiLog())
    End Sub

    <Fact>
    Public Sub SaleReceiptIsPrintedPaidAndClosed()
        Start()
        Dde("[OPENSF][CODF,RSSMRA80A01H501U][LOT,AB12][PLU,PANE,1.50,1,2][REP,2,3.00,1][SCV,0.50][SBT][TXT1,GRAZIE]" &
            "[BARCODE,123456,4,,][BARCODEFINE,123,4,,][NFBARCODE,42,4,,][DRW][DISP,CIAO][FREECMD,3017011][CASH,10.00][CUT][FF]")
        ' The CASH amount 10.00 is expected as 13 digits of cents, 0000000001000, after the
        ' payment type 01.
        AssertSent("30161", "3002101 ", "3010B16RSSMRA80A01H501U", "301904AB12", "310110122PANE ", "3002122  2 X 1,50",
                   "310110222REPARTO 2 ", "310130222SCONTO ", "3003", "3002132GRAZIE", "30230423006123456", "3025042300312",
                   "302142330242", "70081", "7007CIAO", "3017011", "3003", "300701" & "0000000001000", "3011", "3013", "3013",
                   "3002101 ", "3002101 ", "3002101 ", "3002101 ")
    End Sub

    <Fact>
    Public Sub PaymentWithoutAmountAsksThePrinterWhatIsDue()
        Start()
        Dde("[OPENSF][PLU,LATTE,2.00,1,1][CARD]")
        ' With no amount on CARD, a 1003 query is expected before the payment, and the amount sent
        ' is 0000000000200, the 2.00 of the only PLU.
        AssertSent("31011", "1003", "3003", "300703" & "0000000000200", "3011", "3013")
    End Sub

    <Fact>
    Public Sub NonFiscalDocumentWithHeader()
        Start()
        Dde("[NFIS][TXT1,CIAO][NFIS]")
        ' The first NFIS opens the non-fiscal document and the second closes it; the TXT1 line is
        ' padded to 32 characters, CIAO plus 28 spaces.
        Assert.Equal({"30161", "40011", "4002", "4003132CIAO" & Space(28), "4004"}, Commands())
    End Sub

    <Fact>
    Public Sub InvoiceIsOpenedAndClosed()
        Start()
        Dde("[FATT,ROSSI,12.20][TXT1,RIGA][CLOSEFATT,0,12.20]")
        ' The invoice total 12.20 is expected in cents, as 000001220 both in the opening and in
        ' the closing line.
        Assert.Equal({"30161", "400121000001220", "4003132RIGA" & Space(28), "4003F15TOTALE FATTURA:000001220", "4006"}, Commands())
    End Sub

    <Fact>
    Public Sub EndOfDayClosesAndExportsTheCorrispettivi()
        Dim f = Start()
        Dim folder As String = Path.Combine(Dir, "Corrispettivi")
        ' The folder is emptied first so that Single finds only the export made by this run.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Ui(Sub() f.chkExportCorrispettivi.Checked = True)
        Try
            Dde("[OPENSF][PLU,PANE,1.50,1,1][CASH][EOD]")
        Finally
            ' Restored in Finally so the tests after this one start with the export off, even when
            ' the command string fails.
            Ui(Sub() f.chkExportCorrispettivi.Checked = False)
        End Try
        AssertSent("3011", "30161", "220206", "2002", "1510", "1104", "741602", "7410019DGFE\OK\Z0001_Z0025", "74000001", "7403120", "7408", "7412")
        Dim xml As String = File.ReadAllText(Directory.GetFiles(folder, "*.xml").Single())
        Assert.Contains("<Numero>0001</Numero>", xml)
        Assert.Contains("<Ammontare>1.50</Ammontare>", xml)
    End Sub

    <Fact>
    Public Sub DataFilesForThePosAreWritten()
        Start()
        For Each s As String In {"tfis", "tfisrt", "tiva"}
            ' Deleted first so the assertions below can only read files written by the GET
            ' commands of this run.
            File.Delete(Dir & "\" & s & ".txt")
        Next
        Dde("[OPENSF][PLU,PANE,1.22,1,1][CASH]")
        Dde("[GETTFIS," & Dir & "\tfis.txt][GETTFISRT," & Dir & "\tfisrt.txt][GETTIVA," & Dir & "\tiva.txt]")
        Dim day As String = Date.Now.ToString("yyyy-MM-dd")
        Assert.StartsWith("99IEA012345" & vbTab & "1" & vbTab & day, File.ReadAllText(Dir & "\tfis.txt"))
        Assert.Matches("^99IEA012345\t1\t" & day & " \d\d:\d\d\t1\t\tI", File.ReadAllText(Dir & "\tfisrt.txt"))
        Dim iva As String() = File.ReadAllLines(Dir & "\tiva.txt")
        ' A gross 1.22 at 22.00% splits into 0.22 of VAT and 1.00 net, on the line of the first
        ' rate.
        Assert.Equal("DCV" & vbTab & "1" & vbTab & "22.00" & vbTab & "1.22" & vbTab & "0.22" & vbTab & "1.00", iva(0))
        Assert.Equal(3 * 10, iva.Length)
        ' No .tmp file may be left behind once tiva.txt has been written.
        Assert.False(File.Exists(Dir & "\tiva.tmp"))
    End Sub

    <Fact>
    Public Sub ReturnAndVoidOfEarlierReceipts()
        Start()
        Dde("[OPENSF][PLU,PANE,1.50,1,1][PLU,LATTE,1.00,1,1][CASH][OPENSF][PLU,VINO,5.00,1,1][CASH]")
        ' This returns receipt 0001 of closure 0001; in the result file, a last field of 1 means
        ' accepted and 0 means refused.
        Dde("[STARTRESO," & Dir & "\reso.txt,0001,0001," & Today & ",99IEA012345][PLU,PANE,1.50,1,1][ENDRESO]")
        Assert.Equal("99IEA012345" & vbTab & "1", File.ReadAllLines(Dir & "\reso.txt").Last())
        ' The same void is sent twice, so the second is expected to be reported as not found or
        ' already voided.
        Dde("[ANNULLO,x,0001,0002," & Today & "][ANNULLO,x,0001,0002," & Today & "]")
        AssertSent("7101R00010001" & Today & "11199IEA012345", "31011", "3011", "3013",
                   "7101A00010002" & Today & "0", "7101A00010002" & Today & "1", "7101A00010002" & Today & "0", "71010")
        Assert.Contains("Documento non trovato o già annullato", NoGuiLog())
        Dde("[GETRESO," & Dir & "\reso.txt,0001,0001," & Today & ",01,1.00]")
        AssertSent("7101R00010001" & Today & "9", "1213020001", "71010")
        Assert.Equal("99IEA012345" & vbTab & "1", File.ReadAllLines(Dir & "\reso.txt").Last())
        ' Without the price the VAT check fails: the session is closed and the return refused.
        Dde("[GETRESO," & Dir & "\reso.txt,0001,0001," & Today & ",01]")
        AssertSent("7101R00010001" & Today & "9", "1213020001", "71010", "7101R00010001" & Today & "9", "1213020001", "71010")
        Assert.Equal("99IEA012345" & vbTab & "0", File.ReadAllLines(Dir & "\reso.txt").Last())
        ' Data left wrong and the dialog cancelled: the result file still comes back, refused.
        Answering(Function(fm)
                      If Not TypeOf fm Is ValsaTro.frmReso Then Return False
                      CType(fm, ValsaTro.frmReso).btnAnnulla.PerformClick()
                      Return True
                  End Function,
                  Sub() Dde("[GETRESO," & Dir & "\reso.txt,x,0001," & Today & ",01,1.00]"))
        Assert.Equal("99IEA012345" & vbTab & "0", File.ReadAllLines(Dir & "\reso.txt").Last())
        ' The main window is expected to be enabled again once the dialog is gone.
        Ui(Sub() Assert.True(Main().Enabled))
    End Sub

    <Fact>
    Public Sub ReprintOfTheLastDocuments()
        Start()
        Dde("[OPENSF][PLU,PANE,1.50,1,1][CASH][OPENSF][PLU,PANE,1.50,1,1][CASH]")
        Dde("[REPRINT,2]")
        ' The reprint command is expected to carry today's date and the numbers of the last two
        ' receipts.
        AssertSent("1004", "1001", "8002" & Today & "000100020")
    End Sub

    <Fact>
    Public Sub PendingClosuresAreSentWhenTheUserAgrees()
        Dim f = Start(pending:=2)
        ' With the GUI on, the confirmations show up as message boxes that Answering clicks;
        ' Finally turns NoGUI back on for the tests after this one.
        Ui(Sub() f.NoGUI = False)
        Try
            Answering(Function(fm) ClickMsgBox(fm, "Yes") OrElse ClickMsgBox(fm, "OK"), Sub() Dde("[ZPENDING]"))
        Finally
            Ui(Sub() f.NoGUI = True)
        End Try
        ' The 15140 query is expected both before and after the send, around 6403.
        Assert.Equal({"15140", "6403", "15140"}, Commands())
        Assert.Contains(Messages, Function(m) m.Contains("2 chiusure non inviate"))
        Assert.Contains(Messages, Function(m) m.Contains("inviate correttamente"))
    End Sub

    <Fact>
    Public Sub SuspendUntilTheNextClosure()
        Start()
        Answering(Function(fm) ClickMsgBox(fm, "OK"), Sub() Dde("[SUSPEND]"))
        Dde("[READSTATUS][OPENSF]")
        ' While suspended, the state file is expected to report In Magazzino=1 and OPENSF to be
        ' refused with the suspension message.
        Assert.Contains("In Magazzino=1", File.ReadAllText(Dir & "\RTState.txt"))
        Assert.Contains("Attività temporaneamente sospesa", NoGuiLog())
        Dde("[EOD]")
        AssertSent("640210060809MAGAZZINO", "1510", "1511", "1510", "2002", "1511")
        ' Only one 30161 is expected, so the OPENSF sent while suspended never opened a receipt.
        Assert.Single(Commands(), "30161")
        Assert.Contains("In Magazzino=0", File.ReadAllText(Dir & "\RTState.txt"))
    End Sub

    <Fact>
    Public Sub CorrispettiviOfARangeOfClosures()
        Start()
        Dim folder As String = Path.Combine(Dir, "Corrispettivi")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        ' Two closures, then an export of closures 1 to 2, which should write one XML file each.
        Dde("[EOD][EOD][CORRISPETTIVI,1,2]")
        Assert.Equal(2, Directory.GetFiles(folder, "*.xml").Length)
    End Sub

    <Fact>
    Public Sub LoadShowsTheWindow()
        Dim f = Start()
        Dde("[LOAD]")
        Ui(Sub()
               Assert.Equal(FormWindowState.Normal, f.WindowState)
               Assert.True(f.Visible)
               Assert.True(f.TopMost)
               ' The window is put back so that later tests do not run under a topmost, restored
               ' form.
               f.TopMost = False
               f.WindowState = FormWindowState.Minimized
           End Sub)
    End Sub
End Class
