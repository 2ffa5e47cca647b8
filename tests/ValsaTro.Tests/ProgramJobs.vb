Imports System.Reflection

''' <summary>Jobs 1-5 and 17-20: the start behind the check, the tray, the configuration, the logs, the dialogs and the RT timer.</summary>
<Collection("printer")>
Public Class ProgramJobs

    <Fact>
    Public Sub StartBehindTheCheckReadsTheRtStateAndStartsTheDdeServer()
        ' pending:=1 is passed to the test printer and later shows as 1 chiusura non inviata.
        ' readState:=False keeps RT_LeggiStato out of Start, so its commands land in the journal
        ' that Start empties at its end.
        Dim f = Start(pending:=1, readState:=False)
        Ui(Sub()
               f.RT_LeggiStato()
               f.VerificaChiusureRT(False)
           End Sub)
        ' This is an exact sequence rather than AssertSent's ordered prefixes, so any extra
        ' command sent by the two calls fails the test.
        Assert.Equal({"1511", "1510", "1214", "15140"}, Commands())
        ' RT_LeggiStato leaves what it read in RTState.txt in the program's folder.
        Dim state As String = File.ReadAllText(Dir & "\RTState.txt")
        Assert.Contains("StatoRT=1", state)
        Assert.Contains("Matricola=99IEA012345", state)
        ' With NoGUI on, as Start sets it, the pending-closure text goes to LOG_NOGUI.TXT, which
        ' Start deleted, and not to a message box.
        Assert.Contains("1 chiusura non inviata", NoGuiLog())
        ' The DDE server writes this file. The first Start of the run launches that server, and
        ' Dde reads the port to connect to from this file.
        Assert.True(File.Exists(Path.Combine(Path.GetTempPath(), "Sidcomm95.dde")))
    End Sub

    <Fact>
    Public Sub StartWithoutAPrinterShowsNotConnected()
        ' No test printer is listening now, so the form's own Load cannot connect.
        StopPrinter()
        File.WriteAllText(Dir & "\ValsaTro.ini", "[ValsaTro]" & vbCrLf & "PortType=ETH2" & vbCrLf & "PortIP2=127.0.0.1" & vbCrLf)
        Messages.Clear()
        ' Every message box the form raises is answered with Cancel. ClickMsgBox notes each box's
        ' text in Messages for the check after the body.
        Answering(Function(fm) ClickMsgBox(fm, "Cancel"),
                  Sub()
                      ' NoGUI is turned off on the shared default form, so the connection error
                      ' appears as a message box that Answering can catch.
                      Main().NoGUI = False
                      ' This is a new instance, not Main(), so its Load handler still runs in
                      ' full. Start removes the handler only from the default form.
                      Dim g As New ValsaTro.frmMain
                      Try
                          ' Out of the taskbar already, as frmMain_Resize puts it once minimised: a new
                          ' window for a minimised form waits for a window manager under Xvfb.
                          g.ShowInTaskbar = False
                          g.Show()
                          Assert.True(g.lblNotConnected.Visible)
                          Assert.False(g.btnTools.Enabled)
                          Assert.False(g.btnToolsRT.Enabled)
                      Finally
                          ' The command timer is stopped before Dispose so no tick runs on the
                          ' form while it is torn down.
                          g.TimerProcessaComandi.Enabled = False
                          g.Dispose()
                          ' NoGUI is put back as Start leaves it, because every test in the
                          ' collection shares the default form.
                          Main().NoGUI = True
                      End Try
                  End Sub)
        Assert.Contains(Messages, Function(m) m.Contains("Errore di connessione"))
    End Sub

    <Fact>
    Public Sub TrayRestoresTheWindowAndCloses()
        ' Start here only brings up the test printer and the DDE server; the form under test is a
        ' separate one.
        Start()
        Dim closing As Boolean = False
        Ui(Sub()
               ' A window of its own, so that the program's main form stays open for the other tests.
               Dim g As New ValsaTro.frmMain
               ' frmMain_Load is taken off this instance by reflection, as Start does for the
               ' default form, so Show does not run the program's start-up.
               RemoveHandler g.Load, CType(GetType(ValsaTro.frmMain).GetMethod("frmMain_Load", BindingFlags.NonPublic Or BindingFlags.Instance).CreateDelegate(GetType(EventHandler), g), EventHandler)
               ' The close request is recorded and cancelled. This shows that mnuChiudi asked to
               ' close, while the form stays open until the Finally disposes it.
               AddHandler g.FormClosing, Sub(s, e)
                                             closing = True
                                             e.Cancel = True
                                         End Sub
               Try
                   ' The form starts out of the taskbar, as a form minimised to the tray is, so
                   ' mnuProprietà has something to restore.
                   g.ShowInTaskbar = False
                   g.Show()
                   g.mnuProprietà.PerformClick()
                   Assert.True(g.ShowInTaskbar)
                   Assert.Equal(FormWindowState.Normal, g.WindowState)
                   g.mnuChiudi.PerformClick()
                   ' Pump runs DoEvents until the handler has fired, for at most 10 seconds, in
                   ' case the close arrives through the message loop.
                   Pump(Function() closing, 10)
               Finally
                   g.TimerProcessaComandi.Enabled = False
                   g.Dispose()
               End Try
           End Sub)
        Assert.True(closing)
    End Sub

    <Fact>
    Public Sub SaveConfigurationWritesEverySettingToTheIni()
        Dim f = Start()
        ' The ini is removed so the later reads can only find what the save wrote.
        File.Delete(Dir & "\ValsaTro.ini")
        ' Message boxes are answered with OK; one of them is the restart notice checked at the
        ' end.
        Answering(Function(fm) ClickMsgBox(fm, "OK"),
                  Sub()
                      ' The first click opens the settings for editing; the second saves them and
                      ' locks them again.
                      f.btnModificaConfig.PerformClick()
                      Assert.True(f.GroupBox4.Enabled)
                      f.txtPagCASH.Text = "CASSA"
                      f.btnModificaConfig.PerformClick()
                  End Sub)
        Assert.False(f.GroupBox4.Enabled)
        Dim ini As New ValsaTro.IniFile(Dir & "\ValsaTro.ini")
        Assert.Equal("CASSA", ini.GetString("ValsaTro", "PagCASH_descrizione", ""))
        Assert.Equal("ETH2", ini.GetString("ValsaTro", "PortType", ""))
        ' The 7 and ETH2 come from Start: CRT=CREDITO=7 set iRTPagCRT and the combo index, and
        ' optPortTypeETH2 is checked. NoGUI 1 follows chkNoGUI.
        Assert.Equal(7, ini.GetInteger("ValsaTro", "RTPagCRT", 0))
        Assert.Equal(1, ini.GetInteger("ValsaTro", "NoGUI", 0))
        Assert.Contains(Messages, Function(m) m.Contains("prossimo avvio"))
    End Sub

    <Fact>
    Public Sub DebugAndErrorLogsAreWrittenAndRotated()
        Dim f = Start()
        ' Each log is deleted so the checks below see only what this test writes.
        For Each s As String In {"DDE_DEBUG.TXT", "DDE_DEBUG.old", "CEFDLL_DEBUG.TXT", "CEFDLL_ERR.txt", "LOGERR.TXT"}
            File.Delete(Path.Combine(Dir, s))
        Next
        ' bDDEDebug is a private field of the form, set through reflection. CefDll's flag is
        ' shared, so the Finally resets both for the tests that follow.
        SetField(f, "bDDEDebug", True)
        ValsaTro.CefDll.bCEFDLLDebug = True
        Try
            ' Code 5 given to the test printer is the 05 that the error log later pairs with
            ' command 70081.
            Printer.RefuseNext(5)
            ' GETTFIS names a folder that does not exist, so the command fails and is logged under
            ' DdeCmd.
            Dde("[DRW][DRW][GETTFIS," & Dir & "\no\such\folder\t.txt]")
        Finally
            SetField(f, "bDDEDebug", False)
            ValsaTro.CefDll.bCEFDLLDebug = False
        End Try
        Assert.Contains("[DRW]", File.ReadAllText(Dir & "\DDE_DEBUG.TXT"))
        Assert.Contains("Write" & vbTab & "70081", File.ReadAllText(Dir & "\CEFDLL_DEBUG.TXT"))
        Assert.Contains("70081" & vbTab & "05", File.ReadAllText(Dir & "\CEFDLL_ERR.txt"))
        Assert.Contains("DdeCmd: GETTFIS", File.ReadAllText(Dir & "\LOGERR.TXT"))
        ' Without a user interface each set of buttons gets its own answer.
        Assert.Equal(MsgBoxResult.Retry, f.MyMsgBox("Riprovare ?", MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical))
        Assert.Equal(MsgBoxResult.Ok, f.MyMsgBox("Continuare ?", MsgBoxStyle.OkCancel))
        ' The file is written at 10,000,001 characters. LogDDEDebugRotate then moves it to
        ' DDE_DEBUG.old and leaves no DDE_DEBUG.TXT.
        File.WriteAllText(Dir & "\DDE_DEBUG.TXT", New String("x"c, 10000001))
        ValsaTro.frmMain.LogDDEDebugRotate()
        Assert.True(File.Exists(Dir & "\DDE_DEBUG.old"))
        Assert.False(File.Exists(Dir & "\DDE_DEBUG.TXT"))
    End Sub

    <Fact>
    Public Sub ToolsDialogPrintsReportsAndClosesTheDay()
        Dim f = Start()
        ' A paid receipt and an EOD are sent through DDE first. Dde returns only once the command
        ' queue has drained.
        Dde("[OPENSF][PLU,PANE,1.50,1,1][CASH][EOD]")
        Dim t As ValsaTro.frmCEFTools = Nothing
        ' The default instance is taken on the UI thread, so the steps act on the very form that
        ' Dialog waits for.
        Ui(Sub() t = Forms().frmCEFTools)
        ' Each of the nine steps runs in its own timer tick while the dialog is modal, and message
        ' boxes get Yes or OK. Dialog fails unless every step ran.
        Dialog(Sub() f.btnTools.PerformClick(), Function() Forms().frmCEFTools,
               Sub()
                   t.txtScTestDescrizione.Text = "PROVA"
                   ' The amount 1.23 reaches the printer as 000000123, after PROVA padded to a
                   ' fixed width, as the first expected command shows.
                   t.numScTestImporto.Value = 1.23D
                   Click(t.btnStampaScontrino)
               End Sub,
               Sub() Click(t.btnImpostaDataOra),
               Sub() Click(t.cmdPrintZ_data),
               Sub()
                   t.txtMFFrom.Value = 1
                   t.txtMFTo.Value = 1
                   Click(t.cmdPrintZ_Num)
               End Sub,
               Sub()
                   t.txtEJFromScontr.Value = 1
                   t.txtEJToScontr.Value = 1
                   Click(t.cmdPrintEJ_scontrini)
               End Sub,
               Sub()
                   t.txtEJFrom.Value = 1
                   t.txtEJTo.Value = 1
                   Click(t.cmdPrintEJ_Num)
               End Sub,
               Sub() Click(t.cmdFiscalizzazione),
               Sub() Click(t.cmdNuovoDGFE),
               Sub() Click(t.btnChiusuraFiscale))
        ' Today's date is formatted as ddMMyy because the expected commands embed it in that form.
        Dim today As String = Date.Now.ToString("ddMMyy")
        ' These are prefixes in order, with other commands allowed between them. 2002 appears
        ' twice, and the second one must come after 220206.
        AssertSent("2002", "1104", "3001122PROVA                 000000123", "3011", "3013", "2001" & today, "5002", "500100010001",
                   "8002" & today & "000100010", "8003000100010000", "2005", "8007", "30161", "220206", "2002")
        Assert.Contains(Messages, Function(m) m.Contains("Data e ora impostate"))
    End Sub

    <Fact>
    Public Sub RtToolsShowTheStatusAndAskThePassword()
        Dim f = Start()
        Dim t As ValsaTro.frmCEFToolsRT = Nothing
        Ui(Sub()
               ' Setting the My.Forms entry to Nothing disposes the old dialog, so the next read
               ' builds a fresh one with no state left by an earlier test.
               Forms().frmCEFToolsRT = Nothing
               t = Forms().frmCEFToolsRT
           End Sub)
        ' Input boxes are first answered with a wrong code.
        Password = "000"
        ' With NoGUI off the program shows its message boxes, so Answering records their texts in
        ' Messages.
        f.NoGUI = False
        Try
            Dialog(Sub() f.btnToolsRT.PerformClick(), Function() Forms().frmCEFToolsRT,
                   Sub()
                       Assert.Equal("RT", t.lblStatoModAttR.Text)
                       Assert.Equal("SI", t.lblStatoInSerR.Text)
                       ' Suspended from the status page while the dialog is still modal, as a user does.
                       Click(t.btnSospendi)
                       Assert.Equal("SI", t.lblInMagazzinoR.Text)
                       Assert.False(t.btnSospendi.Visible)
                       ' With the wrong code, the change to page 1 is turned back to page 0.
                       t.TabControl1.SelectedIndex = 1
                       Assert.Equal(0, t.TabControl1.SelectedIndex)
                       ' With the right code, the same tab change stands.
                       Password = "147896"
                       t.TabControl1.SelectedIndex = 1
                       Assert.Equal(1, t.TabControl1.SelectedIndex)
                   End Sub)
        Finally
            ' Password and NoGUI are shared by all the tests, so both are put back even if a step
            ' throws.
            Password = "147896"
            f.NoGUI = True
        End Try
        AssertSent("640210060809MAGAZZINO", "1510")
        Assert.Contains(Messages, Function(m) m.Contains("Confermi la sospensione"))
        Assert.Contains(Messages, Function(m) m.Contains("Procedura ultimata correttamente"))
        Assert.Contains(Messages, Function(m) m.Contains("Il codice inserito non è valido"))
    End Sub

    <Fact>
    Public Sub RtToolsTakeARegisterFromNewToInServiceAndThroughItsEvents()
        ' The test printer starts with flags 0000 instead of Start's default 1111.
        Dim f = Start("0000")
        Dim t As ValsaTro.frmCEFToolsRT = Nothing
        Ui(Sub()
               Forms().frmCEFToolsRT = Nothing
               t = Forms().frmCEFToolsRT
           End Sub)
        ' There are seven steps, each in its own tick; Yes, OK and Password answer every prompt
        ' they raise.
        Dialog(Sub() f.btnToolsRT.PerformClick(), Function() Forms().frmCEFToolsRT,
               Sub() Click(t.btnGeneraChiave),
               Sub()
                   ' Spaces typed around a code are not sent.
                   t.txtCensimentoCFT.Text = " RSSMRA80A01H501U "
                   t.txtCensimentoPIL.Text = "12345678903"
                   Click(t.btnCensimento)
               End Sub,
               Sub()
                   t.txtAttivazioneCFT.Text = "RSSMRA80A01H501U"
                   t.txtAttivazionePIL.Text = "12345678903"
                   t.txtAttivazioneCFE.Text = "12345678903"
                   ' With chkAttivaRT checked, the activation sets AttivazioneRT.RT, which is
                   ' asserted at once.
                   t.chkAttivaRT.Checked = True
                   Click(t.btnAttivazione)
                   Assert.True(ValsaTro.CefDll.AttivazioneRT.RT)
               End Sub,
               Sub() Click(t.btnServizio),
               Sub() Click(t.btnIntTecnicoSTART),
               Sub()
                   t.txtIntTecnicoCFT.Text = "RSSMRA80A01H501U"
                   t.txtIntTecnicoPIL.Text = "12345678903"
                   t.cbxIntTecnicoCIT.SelectedIndex = 0
                   t.txtIntTecnicoNote.Text = "ok"
                   Click(t.btnIntTecnicoEND)
               End Sub,
               Sub()
                   ' Cancelling the dismissal password goes back to out of service.
                   Password = Nothing
                   Try
                       ' Checking this option asks for a password, and a Password of Nothing makes
                       ' Dialog press Cancel.
                       t.optEventoDismissione.Checked = True
                   Finally
                       ' Password is restored in a Finally so a throw here cannot leave later
                       ' input boxes cancelled.
                       Password = "147896"
                   End Try
                   Assert.True(t.optEventoFuoriServizio.Checked)
                   ' Checked again with the right password, the option stays checked.
                   t.optEventoDismissione.Checked = True
                   t.cmbEventoCodice.SelectedIndex = 1
                   Click(t.btnEvento)
               End Sub)
        ' The tax code typed with spaces is sent as 16RSSMRA80A01H501U, the same as the unpadded
        ' code in the activation command.
        AssertSent("64011", "1510", "6401216RSSMRA80A01H501U1112345678903", "1510",
                   "6401316RSSMRA80A01H501U11123456789031112345678903" & "0000001", "1510", "1511", "40011", "4004", "1511",
                   "64015000000", "64040", "640411" & "16RSSMRA80A01H501U1112345678903" & "02OK", "1510", "2002", "1510",
                   "6402300606" & "11SMALTIMENTO", "1510")
        ' Exactly two of the answered boxes carry the success text.
        Assert.Equal(2, Messages.Where(Function(m) m.Contains("Procedura ultimata correttamente")).Count())
    End Sub

    <Fact>
    Public Sub TimerStartsTheServiceOnceTheActivationDateIsReached()
        ' readState:=False, so Start does not run RT_LeggiStato; the test printer gets flags 1110.
        Dim f = Start("1110", readState:=False)
        Ui(Sub()
               ' The register is marked not yet in service with today as its activation date, so a
               ' timer tick finds the date reached.
               ValsaTro.CefDll.AttivazioneRT.RT = False
               ValsaTro.CefDll.AttivazioneRT.DataAttivazioneRT = Date.Now.Date
               ' A 100 ms interval makes a tick come at once. The Finally stops the timer and sets
               ' 60000 again, because the default form is shared.
               f.TimerCambioStatoRT.Interval = 100
               f.TimerCambioStatoRT.Enabled = True
               Try
                   ' This runs inside a Ui action, which keeps the loop busy, so only Pump's
                   ' DoEvents lets the timer's ticks run.
                   Pump(Function() ValsaTro.CefDll.AttivazioneRT.RT)
               Finally
                   f.TimerCambioStatoRT.Enabled = False
                   f.TimerCambioStatoRT.Interval = 60000
               End Try
           End Sub)
        AssertSent("1001", "1010", "1511", "40011", "4003132MESSA IN SERVIZIO", "4004", "1511")
    End Sub
End Class
