''' <summary>
''' Sends fixed-format command strings to the fiscal printer through CefDll.Write for a single-item
''' receipt, a fiscal closure, setting date and time, closure and journal prints by number or date,
''' fiscalization and new DGFE initialization. Load sends "1104", parses the reply into MaxZ, and
''' seeds the number fields from it. The by-number prints use MaxZ as the highest allowed end
''' number. After a closure, Load is called again so that MaxZ and the fields pick up the new count.
''' </summary>
Public Class frmCEFTools
    ''' <summary>
    ''' Set in Load, which runs again after a closure made from this dialog.
    ''' </summary>
    Private MaxZ As Integer 'contiene il numero dell'ultima chiusura

    Private Sub btnStampaScontrino_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStampaScontrino.Click
        Dim DesTmp As String
        Dim ImpTmp As Integer

        ' The description is trimmed, so one made only of spaces is rejected as empty below.
        DesTmp = CefDll.SetDesCustom(txtScTestDescrizione.Text, True).Trim
        ' The amount becomes integer cents: 12.50 gives 1250. CInt rounds away any fraction of a
        ' cent.
        ImpTmp = CInt(numScTestImporto.Value * 100)

        If DesTmp = "" Then
            MsgBox("Impostare la descrizione", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If ImpTmp <= 0 Then
            MsgBox("Impostare l'importo", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The optional drawer command must go out before the item line, so the receipt is already
        ' open around it.
        If frmMain.chkApricassettoSuOPENSF.Checked Then
            CefDll.Write("70081", True)
        End If

        ' The item record is the prefix, then the description padded or cut to exactly 22
        ' characters, then the cents as nine digits. For example, "Caffe" and 1250 give "Caffe",
        ' 17 spaces, then "000001250".
        CefDll.Write("3001122" & DesTmp.PadRight(22).Substring(0, 22) & ImpTmp.ToString("000000000"), True)
        CefDll.Write("3011", True)

        ' The footer from frmMain has to fall between the "3011" and "3013" writes.
        frmMain.StampaFooter()
        CefDll.Write("3013", True)
    End Sub

    Private Sub btnChiusuraFiscale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiusuraFiscale.Click
        If MsgBox("Confermi la chiusura fiscale ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
        ' The dialog is hidden while EseguiEod runs. Calling the Load handler directly is what
        ' re-reads MaxZ, because the Load event does not fire again for a form that is only hidden
        ' and shown.
        Me.Hide()
        frmMain.EseguiEod(False)
        frmCEFTools_Load(sender, e)
        Me.Show()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnImpostaDataOra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpostaDataOra.Click
        Dim NowTmp As Date
        Dim RetVal As Integer

        ' The time is captured once, so the value confirmed is exactly the value sent as ten
        ' digits ddMMyyHHmm.
        NowTmp = Now

        If MsgBox("Confermi l'impostazione di data e ora " & vbCrLf & Format(NowTmp, "dd/MM/yyyy HH.mm"), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub

        ' The command is resent while Read answers "1" or "2". The loop ends on "0", on any other
        ' reply, or when Write returns nonzero.
        Do
            RetVal = CefDll.Write("2001" & Format(NowTmp, "ddMMyyHHmm"), True)
            If RetVal = 0 Then
                Select Case CefDll.Read()
                    Case "0"
                        MsgBox("Data e ora impostate.", MsgBoxStyle.Information)
                        Exit Do
                    Case "1"
                        Continue Do
                    Case "2"
                        Continue Do
                    Case Else
                        Exit Do
                End Select
            Else
                Exit Do
            End If
        Loop
    End Sub

    Private Sub cmdPrintZ_data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintZ_data.Click
        If dtpMFFrom.Value > dtpMFTo.Value Then
            MsgBox("Data iniziale superiore a data finale.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Each date is sent as six digits, ddMMyy, so the whole command is 16 characters.
        CefDll.Write("5002" & Format(dtpMFFrom.Value, "ddMMyy") & Format(dtpMFTo.Value, "ddMMyy"), True)
    End Sub

    Private Sub frmCEFTools_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtpMFFrom.Value = Now.AddDays(-15)
        dtpMFTo.Value = Now
        dtpEJDataScontr.Value = Now

        CefDll.Write("1104", True)
        Dim LettoTmp As String
        LettoTmp = CefDll.Read

        ' A 12-character reply that echoes "1104" carries the number in characters 5 to 8; any
        ' other reply is read from its start. Val stops at the first non-digit and gives 0 for
        ' non-numeric text, so MaxZ can end up 0.
        If Mid(LettoTmp, 1, 4) = "1104" And Len(LettoTmp) = 12 Then
            MaxZ = CInt(Val(Mid(LettoTmp, 5, 4)))
        Else
            MaxZ = CInt(Val(Mid(LettoTmp, 1, 4)))
        End If

        txtMFTo.Value = MaxZ
        ' The start is set 15 below MaxZ, floored at 1: MaxZ 40 gives 25 to 40, MaxZ 10 gives 1 to
        ' 10.
        If MaxZ > 15 Then
            txtMFFrom.Value = MaxZ - 15
        Else
            txtMFFrom.Value = 1
        End If

        txtEJFrom.Value = MaxZ
        txtEJTo.Value = MaxZ
    End Sub

    Private Sub cmdPrintZ_Num_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintZ_Num.Click
        Dim NFrom As Integer
        Dim NTo As Integer

        NFrom = Convert.ToInt32(txtMFFrom.Value)
        NTo = Convert.ToInt32(txtMFTo.Value)

        ' Or evaluates both tests. A start below 1 or after the end is rejected.
        If NFrom < 1 Or NFrom > NTo Then
            MsgBox("Verificare numero iniziale", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' An end above MaxZ is clamped in the field and the print is aborted, so the user must
        ' click again.
        If NTo > MaxZ Then
            MsgBox("Numero ultima chiusura: " & MaxZ, MsgBoxStyle.Exclamation)
            txtMFTo.Value = MaxZ
            Exit Sub
        End If

        ' With 25 and 40 the command is "500100250040". Four-digit padding fits numbers up to
        ' 9999.
        CefDll.Write("5001" & Format(NFrom, "0000") & Format(NTo, "0000"), True)
    End Sub

    Private Sub cmdPrintEJ_scontrini_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintEJ_scontrini.Click
        Dim NFrom As Integer
        Dim NTo As Integer

        NFrom = Convert.ToInt32(txtEJFromScontr.Value)
        NTo = Convert.ToInt32(txtEJToScontr.Value)

        If NFrom < 1 Or NFrom > NTo Then
            MsgBox("Verificare numero iniziale", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' This range is receipt numbers within one chosen day, so it is not checked against MaxZ.
        CefDll.Write("8002" & Format(dtpEJDataScontr.Value, "ddMMyy") & Format(NFrom, "0000") & Format(NTo, "0000") & "0", True)

    End Sub

    Private Sub cmdPrintEJ_Num_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintEJ_Num.Click
        Dim NFrom As Integer
        Dim NTo As Integer

        NFrom = Convert.ToInt32(txtEJFrom.Value)
        NTo = Convert.ToInt32(txtEJTo.Value)

        If NFrom < 1 Or NFrom > NTo Then
            MsgBox("Verificare numero iniziale", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If NTo > MaxZ Then
            MsgBox("Numero ultima chiusura: " & MaxZ, MsgBoxStyle.Exclamation)
            txtEJTo.Value = MaxZ
            Exit Sub
        End If


        ' This print has the same MaxZ cap as the closure print, and four zeros close the command.
        CefDll.Write("8003" & Format(NFrom, "0000") & Format(NTo, "0000") & "0000", True)
    End Sub

    Private Sub cmdFiscalizzazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFiscalizzazione.Click
        If MsgBox("Confermi la fiscalizzazione del misuratore ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
        ' Apart from the confirmation nothing guards this command, and no reply is read.
        CefDll.Write("2005", True)

    End Sub

    Private Sub cmdNuovoDGFE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuovoDGFE.Click
        If MsgBox("Confermi l'inizializzazione di un nuovo DGFE ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
        CefDll.Write("8007", True)
        ' The message appears straight after the write, without reading the printer's reply.
        MsgBox("Seguire le istruzioni " & vbCrLf & "che verranno stampate" & vbCrLf & "sullo scontrino.", MsgBoxStyle.Information)
    End Sub
End Class
