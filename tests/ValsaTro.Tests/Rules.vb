Imports System.Reflection

''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
<Collection("printer")>
Public Class Rules
    ''' <summary>
    ''' ddMMyy is the form in which the expected commands and the return parameters carry today's
    ''' date.
    ''' </summary>
    Private ReadOnly Today As String = Date.Now.ToString("ddMMyy")

    ''' <summary>
    ''' Private_ calls a non-public instance method by name through reflection and returns its
    ''' result boxed. The args are passed in order and must fit the method's parameters.
    ''' </summary>
    Private Shared Function Private_(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    <Fact>
    Public Sub PrinterRefusalsArePaperOutBusyAndDetailedErrors()
        Start()
        Dim results As New List(Of Integer)
        Ui(Sub()
               ' Each RefuseNext is set just before the Write it is meant to meet, all within one
               ' UI-thread action.
               Printer.RefuseNext(16)
               results.Add(ValsaTro.cItalPrinter.Write("70081"))
               Printer.RefuseNext(98)
               results.Add(ValsaTro.cItalPrinter.Write("70081"))
               Printer.RefuseNext(99, "200SLIP IN POSIZIONE ERRATA")
               results.Add(ValsaTro.cItalPrinter.Write("70081"))
               Printer.RefuseNext(86)
               results.Add(ValsaTro.cItalPrinter.Write("7411"))
           End Sub)
        ' Write returns 0 after codes 16 and 98, and returns 99 and 86 unchanged. The journal
        ' splits as 70081 1009 1009 70081 for the first write, 70081 70081 for the second, 70081
        ' 1015 for the third and 7411 for the fourth.
        Assert.Equal({0, 0, 99, 86}, results)
        Assert.Equal({"70081", "1009", "1009", "70081", "70081", "70081", "1015", "7411"}, Commands())
        Assert.Contains("Carta esaurita", NoGuiLog())
        ' For 99, the log holds the reply after ChrW(6) and ChrW(2), ending in the detail text
        ' given to RefuseNext.
        Assert.Contains("99 - " & ChrW(6) & ChrW(2) & "0001015ERR200SLIP", NoGuiLog())
    End Sub

    <Fact>
    Public Sub ClosureNeededIsMadeAndTheCommandSentAgain()
        Start()
        Ui(Sub()
               ' With code 99 and detail 214, Write still returns 0: after 1015, 2002 and 1510,
               ' the same 70081 goes out again.
               Printer.RefuseNext(99, "214")
               Assert.Equal(0, ValsaTro.cItalPrinter.Write("70081"))
           End Sub)
        AssertSent("70081", "1015", "2002", "1510", "70081")
        Assert.Contains("il programma eseguirà una chiusura fiscale", NoGuiLog())
    End Sub

    <Fact>
    Public Sub LostConnectionIsReopenedAndTheCommandSentAgain()
        Dim f = Start()
        Ui(Sub()
               ' Replacing the test printer on the same port drops the program's connection. Write
               ' reconnects and sends the command, which is then the only one in the journal.
               Printer.Stop()
               Printer = New FiscalPrinter(9100, Journal)
               Printer.Start()
               Assert.Equal(0, ValsaTro.cItalPrinter.Write("70081"))
           End Sub)
        Assert.Equal({"70081"}, Commands())
        Assert.Contains("riconnessione", NoGuiLog())
        ' Declining to reconnect fails the command.
        Printer.Stop()
        f.NoGUI = False
        Try
            Answering(Function(fm) ClickMsgBox(fm, "No"), Sub() Assert.Equal(-1, ValsaTro.cItalPrinter.Write("70081")))
        Finally
            f.NoGUI = True
        End Try
    End Sub

    <Fact>
    Public Sub DescriptionsKeepOnlyPrintableCharactersAndNeverSayTotale()
        ' Accented letters lose their accents and € becomes E. With True, Subtotale is cut to
        ' Subtotal., while with False TOTALE stays as it is.
        Assert.Equal("Caffe  a E (2) Subtotal.", ValsaTro.CefDll.SetDesCustom("Caffè  à € (2) Subtotale", True))
        Assert.Equal("TOTALE e", ValsaTro.CefDll.SetDesCustom("TOTALE é", False))
        Assert.Equal("", ValsaTro.CefDll.SetDesCustom("", True))
    End Sub

    <Fact>
    Public Sub PaymentCodeAndAmountRules()
        Dim f = Start()
        Ui(Sub()
               ' A third field gives the code, 4 here. Without it, CARD takes the 3 that Start
               ' configured, and an unknown name gives 0.
               Assert.Equal(4, Private_(f, "CheckPagamentoRT", New Object() {New String() {"CARD", "12.50", "4"}}))
               Assert.Equal(3, Private_(f, "CheckPagamentoRT", New Object() {New String() {"CARD", "12.50"}}))
               Assert.Equal(0, Private_(f, "CheckPagamentoRT", New Object() {New String() {"XYZ"}}))
               ' The amount 12.50 parses to 12.5, and text that is not a number gives -999.
               Assert.Equal(12.5, Private_(f, "CheckImportoRT", New Object() {New String() {"CASH", "12.50"}}))
               Assert.Equal(-999.0, Private_(f, "CheckImportoRT", New Object() {New String() {"CASH", "abc"}}))
           End Sub)
        ' A second RT payment is not preceded by a subtotal; code 0 pays without an RT code, not collected.
        Dde("[OPENSF][PLU,X,3.00,1,1][TICK,1.00,4][CASH,1.00][CRT,1.00,0]")
        ' TICK's explicit 4 shows as 04 and CASH's configured 1 as 01, with each 1.00 sent as
        ' 0000000000100. CRT with code 0 goes out under 3005 with its description.
        AssertSent("3003", "300704" & "0000000000100", "300701" & "0000000000100", "3003", "300522CREDITO ", "3011", "3013")
        ' One 3003 comes before TICK and one before CRT, so none comes before CASH.
        Assert.Equal(2, Commands().Count(Function(c) c = "3003"))
    End Sub

    <Fact>
    Public Sub PluInDepartmentAndVatFormsWithQuantities()
        Start()
        ' The decimal comma in 0,250 X 2,00 matches the it-IT culture of the UI thread. 2.00 ×
        ' 0.25 goes out as 000000050 and 2.50 × 0.5 as 000000125, and the last fields 1 and 4 end
        ' the VINO and ACQUA lines as 01 and 04.
        Dde("[OPENSF][PLU,MELE,2.00,1,0.25][PLU,VINO,2.50,3,0.5,1][PLU,ACQUA,1.00,4,1,4][CASH]")
        AssertSent("3101101" & "22MELE                  000000050", "3002122  0,250 X 2,00",
                   "3002122  0,500 X 2,50", "33011000001000003" & "04VINO000000125" & "01",
                   "33011000001000004" & "05ACQUA000000100" & "04", "3011")
    End Sub

    <Fact>
    Public Sub ReturnOnAnRtRegisterIsQueuedUntilTheReceiptIsPaid()
        Start()
        Dde("[OPENSF][PLU,PANE,1.50,1,1][CASH]")
        Dim reso As ValsaTro.frmReso = Nothing
        Dim n As Integer = 0
        ' The first frmReso gets numbers 1 and 1, the second 1 and 9; only the second is reported
        ' as not found.
        Answering(Function(fm)
                      If Not TypeOf fm Is ValsaTro.frmReso Then Return False
                      reso = CType(fm, ValsaTro.frmReso)
                      n += 1
                      reso.txtNum1.Text = "1"
                      reso.txtNum2.Text = If(n = 1, "1", "9")
                      reso.btnOK.PerformClick()
                      Return True
                  End Function,
                  Sub()
                      Dde("[OPENSF][PLU,LATTE,2.00,1,1][RES,PANE,1.50,1,1][RES,PANE,1.50,1,1]")
                      ' Paper runs out on a payment: its reply is empty and the receipt stays open.
                      Printer.RefuseNext(16)
                      ' The first CASH meets the paper-out reply, so the second CASH is the one
                      ' that pays. The queued returns go out only after that.
                      Dde("[CASH,2.00,0][CASH,2.00]")
                  End Sub)
        Assert.DoesNotContain("comando CASH", NoGuiLog())
        AssertSent("310110122LATTE", "300422", "1009", "3003", "3007", "3011", "3013",
                   "7101R00010001" & Today & "011", "310110122PANE ", "3011", "3013",
                   "7101R00010009" & Today & "011", "71010")
        Assert.Contains("Il Documento richiesto non è stato trovato", NoGuiLog())
    End Sub

    <Fact>
    Public Sub BadBarcodesAreRefused()
        Start()
        ' An empty code, a type X and an empty NF code are each refused before anything reaches
        ' the printer.
        Dde("[BARCODE,,4,,][BARCODE,123,X,,][NFBARCODE,,4,,]")
        Assert.Empty(Commands())
        Assert.Contains("Il codice Barcode non è valido", NoGuiLog())
        Assert.Contains("Il tipo Barcode non è valido", NoGuiLog())
    End Sub

    <Fact>
    Public Sub IniFileMatchesWithoutCaseAndKeepsTheRest()
        Dim p As String = Path.Combine(Dir, "rules.ini")
        File.Delete(p)
        Dim ini As New ValsaTro.IniFile(p)
        ' With no file yet, both reads give their defaults, the integer one from a string default.
        Assert.Equal("x", ini.GetString("ValsaTro", "Missing", "x"))
        Assert.Equal(5, ini.GetInteger("ValsaTro", "Missing", "5"))
        ' Section and key differ in case from the reads, and the key has spaces around the equals
        ' sign.
        File.WriteAllText(p, "; nota" & vbCrLf & "[Altro]" & vbCrLf & "A=1" & vbCrLf & "[VALSATRO]" & vbCrLf & "PagCASH_Descrizione = CASSA" & vbCrLf & "N=abc" & vbCrLf)
        Assert.Equal("CASSA", ini.GetString("ValsaTro", "PagCASH_descrizione", ""))
        ' N holds text, so GetInteger falls back to 7.
        Assert.Equal(7, ini.GetInteger("ValsaTro", "N", 7))
        ' The key is written with yet another casing and replaces its line in place. A new key
        ' goes at the end of its section, a new section at the end of the file, and the comment
        ' and the other section stay untouched.
        ini.WriteString("valsatro", "pagcash_descrizione", "CONTANTI")
        ini.WriteString("ValsaTro", "Nuova", "2")
        ini.WriteString("Terza", "B", "3")
        Assert.Equal({"; nota", "[Altro]", "A=1", "[VALSATRO]", "pagcash_descrizione=CONTANTI", "N=abc", "Nuova=2", "[Terza]", "B=3"}, File.ReadAllLines(p))
    End Sub

    <Fact>
    Public Sub TaxCodesAndVatNumbersAreChecked()
        Dim t As ValsaTro.frmCEFToolsRT = Nothing
        Ui(Sub() t = Forms().frmCEFToolsRT)
        ' The second argument is True in every case here.
        Dim isCf = Function(s As String) CBool(Private_(t, "MyIsCF", s, True))
        Assert.True(isCf("RSSMRA80A01H501U"))
        Assert.False(isCf("RSSMRA80A01H501A"))
        Assert.False(isCf("RSSMRA80A01H50!U"))
        ' Only the last digit differs: 903 passes and 904 does not.
        Assert.True(isCf("12345678903"))
        Assert.False(isCf("12345678904"))
        Assert.True(isCf("IT12345678903"))
        ' DE passes with nine digits and fails with eight. GB and CHE forms pass, and XX fails.
        Assert.True(isCf("DE123456789"))
        Assert.False(isCf("DE12345678"))
        Assert.True(isCf("GBGD123"))
        Assert.True(isCf("CHE123456789"))
        Assert.False(isCf("XX123"))
    End Sub

    <Fact>
    Public Sub ReturnAndVoidParametersAreCheckedAndAskedForWhenWrong()
        Dim f = Start()
        Ui(Sub()
               ' True means the number is wrong: an X in the third place and a short number both
               ' fail, while EA99012345 passes.
               Assert.False(f.ErroreMatricola("99IEA012345"))
               Assert.True(f.ErroreMatricola("99XEA012345"))
               Assert.False(f.ErroreMatricola("EA99012345"))
               Assert.True(f.ErroreMatricola("99IEA0123"))
               Assert.True(f.ValidaParametriResoAnnullo(New String() {"ANNULLO", "x", "0001", "0002", Today}, True))
           End Sub)
        ' 12 and the date 310299 make the check open a frmReso. The form shows the first number
        ' empty and 0002 as sent.
        Dim a As String() = {"STARTRESO", "x", "12", "0002", "310299", "99XEA012345"}
        Dim ok As Boolean
        Answering(Function(fm)
                      If Not TypeOf fm Is ValsaTro.frmReso Then Return False
                      Dim r = CType(fm, ValsaTro.frmReso)
                      Assert.Equal("", r.txtNum1.Text)
                      Assert.Equal("0002", r.txtNum2.Text)
                      r.txtNum1.Text = "12"
                      ' The serial number is typed in lower case and comes back in upper case.
                      r.txtMatricola.Text = "99iea012345"
                      r.btnOK.PerformClick()
                      Return True
                  End Function,
                  Sub() ok = f.ValidaParametriResoAnnullo(a, False))
        Assert.True(ok)
        ' The array is changed in place: 12 becomes 0012, the date becomes today's and the serial
        ' number is upper-cased.
        Assert.Equal({"STARTRESO", "x", "0012", "0002", Today, "99IEA012345"}, a)
    End Sub

    <Fact>
    Public Sub PendingClosuresMessageCountsRefusedAndUnsentClosures()
        Dim f = Start(pending:=1)
        ' One closure gives the singular text, three the plural and none an empty string. Start
        ' returns the same default form each time, so f stays the form under test.
        Ui(Sub() Assert.Equal("Esiste 1 chiusura non inviata al server AE" & vbCrLf & "Si desidera tentare l'invio ?", f.RT_CheckZPending()))
        Start(pending:=3)
        Ui(Sub() Assert.StartsWith("Esistono 3 chiusure non inviate", f.RT_CheckZPending()))
        Start()
        Ui(Sub() Assert.Equal("", f.RT_CheckZPending()))
    End Sub

    <Fact>
    Public Sub ToolsDialogChecksItsRanges()
        ' Each click below is refused with a message, so the journal ends with just 1104.
        Dim f = Start()
        Dim t As ValsaTro.frmCEFTools = Nothing
        Ui(Sub() t = Forms().frmCEFTools)
        Dialog(Sub() f.btnTools.PerformClick(), Function() Forms().frmCEFTools,
               Sub()
                   t.txtScTestDescrizione.Text = "  "
                   Click(t.btnStampaScontrino)
                   t.txtScTestDescrizione.Text = "PROVA"
                   t.numScTestImporto.Value = 0
                   Click(t.btnStampaScontrino)
                   t.dtpMFFrom.Value = Date.Now.AddDays(1)
                   Click(t.cmdPrintZ_data)
                   t.txtMFFrom.Value = 2
                   t.txtMFTo.Value = 1
                   Click(t.cmdPrintZ_Num)
                   t.txtMFFrom.Value = 1
                   t.txtMFTo.Value = 5
                   ' 5 is past the last closure, which is 0, so the field is set back to 0.
                   Click(t.cmdPrintZ_Num)
                   Assert.Equal(0D, t.txtMFTo.Value)
                   t.txtEJFromScontr.Value = 0
                   Click(t.cmdPrintEJ_scontrini)
                   t.txtEJFrom.Value = 1
                   t.txtEJTo.Value = 3
                   Click(t.cmdPrintEJ_Num)
               End Sub)
        Assert.Equal({"1104"}, Commands())
        ' Each noted text is mapped to the first known phrase it contains. The seven arrive in
        ' click order, with the EJ checks repeating two of the Z ones.
        Assert.Equal({"Impostare la descrizione", "Impostare l'importo", "Data iniziale superiore", "Verificare numero iniziale",
                      "Numero ultima chiusura: 0", "Verificare numero iniziale", "Numero ultima chiusura: 0"},
                     Messages.Select(Function(m) {"Impostare la descrizione", "Impostare l'importo", "Data iniziale superiore", "Verificare numero iniziale",
                      "Numero ultima chiusura: 0"}.First(Function(x) m.Contains(x))))
    End Sub
End Class
