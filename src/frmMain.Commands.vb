Imports NDde.Server
Imports System.IO
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Handles one command from TimerProcessaComandi, with its brackets already removed, in the
    ''' form NAME,field1,field2,... Most cases turn the fields into command strings for Write. The
    ''' query cases pair each Write with a Read and parse the reply at fixed columns. State carried
    ''' from one call to the next lives in bSBT, bFATT and bNFIS, so the order of commands in the
    ''' queue changes what gets sent.
    ''' </summary>
    Private Sub ParseCmd(cmd As String)
        ' Fields are split at every comma, so no field can hold a comma; TXT1, TXT2 and DISP take
        ' their text from the raw cmd instead. Split returns one element even for an empty string,
        ' so aCmd(0) always exists. Later fields are read by index, so a command with too few
        ' fields throws IndexOutOfRangeException, which the timer handler reports.
        Dim aCmd As String() = Split(cmd, ",")
        Dim sCmd As String = UCase(aCmd(0).Trim)

        ' While the register is RT and InMagazzino, every command except EOD is dropped before the
        ' Select. OPENSF also shows the suspension message. The early exit skips the bSBT update
        ' at the end.
        If AttivazioneRT.RT Then
            If AttivazioneRT.InMagazzino Then
                If sCmd = "OPENSF" Then
                    MyMsgBox("Attività temporaneamente sospesa." & vbCrLf & "Eseguire una chiusura per riattivare il registratore", MsgBoxStyle.Critical, Nothing)
                End If
                If sCmd <> "EOD" Then
                    Exit Sub
                End If
            End If
        End If
        Select Case sCmd
            Case "OPENSF"
                'DDECmd,OPENSF,,,,,,
                OpenSF()
            ' The fiscal code is upper-cased and sent in one of three layouts chosen by
            ' GenerazioneArchitettura. Values 2, 3 and 4 use a prefix, a two-digit length and the
            ' text; any other value prints four boxed lines.
            Case "CODF"
                'DDECmd,CODF,,,,,,
                OpenSF()
                Dim sFiscal As String = aCmd(1).ToUpper.Trim
                If GenerazioneArchitettura = 2 Then
                    'nuova
                    Write("3010F" & sFiscal.Length.ToString("00") & SetDesCustom(sFiscal, True), True)
                ElseIf GenerazioneArchitettura = 3 Or GenerazioneArchitettura = 4 Then
                    ' The length counts the trimmed code. For example, "abc123" gives "3010B06"
                    ' followed by the text from SetDesCustom.
                    Write("3010B" & sFiscal.Length.ToString("00") & SetDesCustom(sFiscal, True), True)
                Else
                    'preparazione testina termica
                    Write("3002122 *********************", True)
                    Write("3002122 * COD.FIS. / P.IVA  *", True)
                    ' PadRight(18) followed by Substring(0, 18) makes the text exactly 18
                    ' characters, so the closing '*' always lines up with the other box lines. An
                    ' 11-character code gets 7 trailing spaces, and a longer code is cut.
                    Write("3002122 * " & SetDesCustom(sFiscal, True).PadRight(18).Substring(0, 18) & "*", True)
                    Write("3002122 *********************", True)
                End If
            Case "LOT"
                'DDECmd,LOT,,,,,,
                OpenSF()
                ' Unlike CODF, the lot number is only trimmed, not upper-cased.
                Dim sNumLotto As String = aCmd(1).Trim
                Write("3019" & sNumLotto.Length.ToString("00") & SetDesCustom(sNumLotto, True), True)
            Case "PLU"
                Dim sKey As String = SetDesCustom(aCmd(1), True)
                ' Val reads digits up to the first character it cannot parse, always with '.' as
                ' the decimal point, and gives 0 for an empty field. The price is not rounded
                ' here, unlike RES and REP.
                Dim iPrice As Double = Val(aCmd(2))
                ' Val returns a Double. Assigning it to an Integer rounds it, so "3.7" gives
                ' department 4.
                Dim iRepa As Integer = Val(aCmd(3))
                Dim iQty As Double = Math.Round(Val(aCmd(4)), 3)

                ' -1 tells PrintPLU that no sixth field was given.
                Dim iDiv As Integer = -1
                If aCmd.Length >= 6 Then
                    iDiv = Val(aCmd(5))
                End If
                PrintPLU(sKey, iPrice, iRepa, iQty, iDiv)
            Case "RES"
                '"DDE_COMMAND", "DDECmd,RES,Desc,Prezzo,,Qta stornata,,"
                Dim sKey As String = SetDesCustom(aCmd(1), True)
                Dim iPrice As Double = Math.Round(Val(aCmd(2)), 2)
                Dim iRepa As Integer = Val(aCmd(3))
                ' A return is a PLU line with the quantity negated. For example, "RES,X,5.00,2,1"
                ' prints quantity -1 at price 5 in department 2.
                Dim iQty As Double = -1 * Math.Round(Val(aCmd(4)), 3)
                PrintPLU(sKey, iPrice, iRepa, iQty, -1)
                '------------------ PLU generico reparto ----------------------
            Case "REP"
                ' The description is built from the department number. For example, "REP,3,10.5,2"
                ' prints "REPARTO 3" at 10.5 in department 3 with quantity 2. The quantity is the
                ' third field here, not the fourth as in PLU.
                Dim sKey As String = "REPARTO " & Val(aCmd(1))
                Dim nPrice As Double = Math.Round(Val(aCmd(2)), 2)
                Dim iRepa As Integer = Val(aCmd(1))
                Dim nQty As Double = Math.Round(Val(aCmd(3)), 3)
                PrintPLU(sKey, nPrice, iRepa, nQty, -1)

            Case "SCV"
                ' The amount is sent in hundredths as nine digits. For example, 1.5 becomes
                ' "000000150".
                Dim nPriceScont As Double = Math.Round(Val(aCmd(1)), 2)
                Dim sRepaScont As String = ""
                If aCmd.Length >= 3 Then
                    sRepaScont = aCmd(2)
                End If
                ' bSBT is true only when the command just before this one was SBT (see the end of
                ' this method), so a discount straight after a subtotal uses the subtotal layouts.
                If bSBT Then
                    If sRepaScont = "" Then
                        Write("3001322" & "SCONTO SBT            " & (nPriceScont * 100).ToString("000000000"), True)
                    Else
                        ' The department is sent as two digits, so "5" becomes "05".
                        sRepaScont = sRepaScont.PadLeft(2, "0")
                        Write("3301300000100000122" & "SCONTO SBT            " & (nPriceScont * 100).ToString("000000000") & sRepaScont, True)
                    End If
                Else
                    ' With no department field, the discount falls back to iLastIva. A value of -1
                    ' selects the layout without a department; that layout uses iLastDpt as two
                    ' digits.
                    If sRepaScont = "" Then sRepaScont = iLastIva.ToString
                    If sRepaScont = "" Or sRepaScont = "-1" Then
                        Write("31013" & iLastDpt.ToString("00") & "22" & "SCONTO                " & (nPriceScont * 100).ToString("000000000"), True)
                    Else
                        sRepaScont = sRepaScont.PadLeft(2, "0")
                        ' For example, iLastDpt 4, department "7" and amount 2 give
                        ' "33013000001000004" + "22" + the padded text + "000000200" + "07".
                        Write("33013" & "000001000" & iLastDpt.ToString("000") & "22" & "SCONTO                " & (nPriceScont * 100).ToString("000000000") & sRepaScont, True)
                    End If
                End If

            Case "SBT"
                ' SBT sends only this command. Its effect on a following SCV comes through bSBT.
                Write("3003", True)
            Case "DRW"
                'DDECmd,DRW,0,,,,,
                'CDcP102,0,1
                Write("70081", True)
            Case "FF"
                'DDECmd,FF,,,,,,
                '"CDcP104"
                For i As Integer = 1 To 4
                    ' Four blank lines are sent. The prefix depends on whether a non-fiscal
                    ' document (bNFIS) or an invoice (bFATT) is open.
                    If bNFIS Or bFATT Then
                        Write("4003101 ", True) 'RIGA VUOTA
                    Else
                        Write("3002101 ", True) 'RIGA VUOTA
                    End If
                Next
            Case "CUT"
                'DDECmd,CUT,0,,,,,

                '"CDcP107,0,1"
                If bFATT = False Then
                    Write("3013", True)
                End If
            Case "CASH"
                'DDECmd,CASH,Importo,,,,,
                PrintPagam(PagCASH, CheckImportoRT(aCmd), bPagCASH_CNR, CheckPagamentoRT(aCmd))
            Case "TICK"
                'DDECmd,TICK,Importo,,,,,
                'DDECmd,TICK,Importo,,,,,0
                PrintPagam(PagTICK, CheckImportoRT(aCmd), bPagTICK_CNR, CheckPagamentoRT(aCmd))
            Case "ASS"
                'DDECmd,ASS,Importo,,,,,
                PrintPagam(PagASS, CheckImportoRT(aCmd), bPagASS_CNR, CheckPagamentoRT(aCmd))
            Case "CARD"
                'DDECmd,CARD,Importo,,,,,
                'DDECmd,CARD,Importo,,,,,0
                PrintPagam(PagCARD, CheckImportoRT(aCmd), bPagCARD_CNR, CheckPagamentoRT(aCmd))
            Case "BMAT"
                'DDECmd,BMAT,Importo,,,,,
                PrintPagam(PagBMAT, CheckImportoRT(aCmd), bPagBMAT_CNR, CheckPagamentoRT(aCmd))
            Case "CRT"
                'DDECmd,CRT,Importo,,,,,
                PrintPagam(PagCRT, CheckImportoRT(aCmd), bPagCRT_CNR, CheckPagamentoRT(aCmd))
            Case "ZPENDING"
                VerificaChiusureRT(True)
            Case "SUSPEND"
                SospendiAttivita()
            Case "READSTATUS"
                RT_LeggiStato()
            Case "CORRISPETTIVI"
                'DDECmd,CORRISPETTIVI,N gg,Offset
                EsportaCorrispettivi(Val(aCmd(1)), Val(aCmd(2)))
            ' EOD is the only command that still runs while the register is suspended (see the
            ' check at the top of this method).
            Case "EOD"
                'DDECmd,EOD,,,,,,
                EseguiEod(False)
            Case "FREECMD"
                'DDECmd,FREECMD,Comando,,,,,
                Write(aCmd(1), True)
            Case "FATT"
                'DDECmd,FATT,Cliente,Importo,,,,
                '"CDcP108"
                If chkStampaFatturaBufferizzata.Checked Then
                    Write("30161", True)
                Else
                    Write("30160", True)
                End If
                Write("400121" & (Math.Round(Val(aCmd(2)) * 100, 0)).ToString("000000000"), True)
                If chkStampaIntestazioneFattura.Checked Then
                    Write("4002", True)
                End If
                bFATT = True

            Case "CLOSEFATT"
                'DDECmd,CLOSEFATT,0,Importo,,,,
                'CDcP109,
                Write("4003F15TOTALE FATTURA:" & (Math.Round(Val(aCmd(2)) * 100, 0)).ToString("000000000"), True)
                Write("4006", True)
                bFATT = False
            Case "TXT1", "TXT2"
                'DDECmd,TXT1,Testo,,,,,
                '"CDcP110"
                Dim sMex As String
                If UBound(aCmd) >= 1 Then
                    ' The text is everything after the first comma of the raw command, so
                    ' "TXT1,a,b" prints "a,b" with its commas kept. It is then padded or cut to
                    ' exactly 32 characters. Without a text field, a single space is printed.
                    sMex = cmd.Substring(cmd.IndexOf(",") + 1)
                Else
                    sMex = " "
                End If
                If bNFIS Or bFATT Then
                    Write("4003132" & SetDesCustom(sMex, True).PadRight(32).Substring(0, 32), True)
                Else
                    Write("3002132" & SetDesCustom(sMex, True).PadRight(32).Substring(0, 32), True)
                End If

            Case "DISP"
                'DDECmd,DISP,Testo,,,,,
                '"CDcP204,1"
                Dim sMex As String
                If UBound(aCmd) >= 1 Then
                    sMex = cmd.Substring(cmd.IndexOf(",") + 1)
                Else
                    sMex = " "
                End If
                ' Same extraction as TXT1, but the display line is fixed at 40 characters and
                ' SetDesCustom gets False.
                Write("7007" & SetDesCustom(sMex, False).PadRight(40).Substring(0, 40), True)
            Case "NFIS"
                'DDECmd,NFIS,,,,,,
                '"CDcP5"
                'check su flag stampa intestazione su fis
                If bNFIS Then
                    Write("4004", True)
                    bNFIS = False
                Else
                    Write("30161", True)
                    Write("40011", True)
                    If chkStampaIntestazioneSuNFIS.Checked Then
                        Write("4002", True)
                    End If
                    bNFIS = True

                End If
            Case "GETTFIS"
                Try
                    'DDECmd,GETTFIS,FileName,,,,,
                    Dim sFnOld As String = Path.ChangeExtension(aCmd(1), ".tmp")
                    If File.Exists(sFnOld) Then
                        File.Delete(sFnOld)
                    End If
                    If File.Exists(aCmd(1)) Then
                        Rename(aCmd(1), sFnOld)
                    End If
                    Using sw As New StreamWriter(sFnOld, True)
                        Dim iTotGenFisc As Integer
                        Dim sData As String
                        Dim sMatricola As String
                        Dim sLetto As String

                        Write("1004", True)
                        sLetto = Read()
                        ' The first four characters of the 1004 reply are the counter. For
                        ' example, "0123..." gives 123.
                        iTotGenFisc = CInt(sLetto.Substring(0, 4))
                        Write("1003", True)
                        sLetto = Read()
                        'in posizione 60 c'è la matricola
                        sMatricola = sLetto.Substring(60, 1)
                        Write("1001", True)
                        sLetto = Read()
                        sData = "20" & sLetto.Substring(4, 2) & "-" & sLetto.Substring(2, 2) & "-" & sLetto.Substring(0, 2) & " " & sLetto.Substring(6, 2) & ":" & sLetto.Substring(8, 2)
                        'dati copiati nel file .tmp
                        sw.WriteLine(GetRealMatricola() & vbTab & iTotGenFisc.ToString & vbTab & sData & vbTab & vbTab & sMatricola)
                    End Using
                    'fine file .tmp
                    Rename(sFnOld, aCmd(1))

                Catch ex As Exception
                    ' Any failure, including a short reply, is only logged. If it happens after
                    ' the first Rename, the data stays under the .tmp name.
                    LogErr("DdeCmd: " & cmd & vbTab & "Err: " & ex.Message)
                End Try
            Case "GETTFISRT"
                'prende dati per chiusura o verifica somme versate
                Try
                    Dim sFnOld As String = Path.ChangeExtension(aCmd(1), ".tmp")
                    If File.Exists(sFnOld) Then
                        File.Delete(sFnOld)
                    End If
                    If File.Exists(aCmd(1)) Then
                        Rename(aCmd(1), sFnOld)
                    End If
                    Using sw As New StreamWriter(sFnOld, True)
                        Dim iTotGenFisc As Integer
                        Dim sData As String
                        Dim sMatricola As String
                        Dim sLetto As String
                        Dim iZNum As Integer

                        Write("1004", True)
                        sLetto = Read()
                        iTotGenFisc = CInt(sLetto.Substring(0, 4))
                        Write("1003", True)
                        sLetto = Read()
                        'in posizione 60 c'è la matricola
                        sMatricola = sLetto.Substring(60, 1)
                        Write("1001", True)
                        sLetto = Read()
                        sData = "20" & sLetto.Substring(4, 2) & "-" & sLetto.Substring(2, 2) & "-" & sLetto.Substring(0, 2) & " " & sLetto.Substring(6, 2) & ":" & sLetto.Substring(8, 2)
                        '---------ZNUM 28/9/2017 per RT multirepa
                        Write("1104", True)
                        sLetto = Read()
                        ' The value written is the next Z number: the four-digit counter from the
                        ' 1104 reply plus one. For example, "0041" gives 42.
                        iZNum = CInt(sLetto.Substring(0, 4)) + 1
                        ' This line has six columns: the fifth is empty and the character from the
                        ' 1003 reply moves to the sixth.
                        sw.WriteLine(GetRealMatricola() & vbTab & iTotGenFisc.ToString & vbTab & sData & vbTab & iZNum & vbTab & vbTab & sMatricola)
                    End Using
                    'fine file .tmp
                    Rename(sFnOld, aCmd(1))

                Catch ex As Exception
                    LogErr("DdeCmd: " & cmd & vbTab & "Err: " & ex.Message)
                End Try
            Case "GETTIVA"
                'DDECmd,GETTIVA,FileName,,,,,
                Try
                    Dim sFnOld As String = Path.ChangeExtension(aCmd(1), ".tmp")
                    If File.Exists(sFnOld) Then
                        File.Delete(sFnOld)
                    End If
                    If File.Exists(aCmd(1)) Then
                        Rename(aCmd(1), sFnOld)
                    End If
                    Using sw As New StreamWriter(sFnOld, True)

                        Dim iTotGen As Integer 'Azzeramento periodico Contatore Totale Giornate
                        Dim iTotGenFisc As Integer 'Azzeramento periodico Contatore Totale Giornate Fiscali

                        Write("1023", True)
                        Dim sLetto As String = Read()
                        ' The 1023 reply carries two two-digit counters at columns 0 and 2. The
                        ' second one limits which VAT indexes below 6 are queried.
                        iTotGen = CInt(sLetto.Substring(0, 2))
                        iTotGenFisc = CInt(sLetto.Substring(2, 2))

                        'prende totali iva
                        For iSet As Integer = 0 To 3
                            ' Sets 0, 2 and 3 are read and set 1 is skipped, so the "FAT" label
                            ' from Choose is never written.
                            If iSet <> 1 Then
                                Dim sSetFisc As String = Choose(iSet + 1, "DCV", "FAT", "DCR", "DCA")
                                For iIva As Integer = 1 To 11
                                    ' Indexes from 6 to 11 are always read; lower ones only when
                                    ' they are below iTotGenFisc. For example, iTotGenFisc 3 gives
                                    ' indexes 1, 2 and 6 to 11, which is 8 queries per set and 24
                                    ' lines in all.
                                    If iIva < iTotGenFisc Or iIva >= 6 Then
                                        ' For example, set 2 and index 7 send "1213000207".
                                        Write("121300" & iSet.ToString("00") & iIva.ToString("00"), True)
                                        sLetto = Read()
                                        ' The reply holds four fixed-width amounts in hundredths,
                                        ' at columns 0-3, 4-12, 13-21 and 22-30.
                                        Dim n1 As Double = CDbl(sLetto.Substring(0, 4)) / 100
                                        Dim n2 As Double = CDbl(sLetto.Substring(4, 9)) / 100
                                        Dim n3 As Double = CDbl(sLetto.Substring(13, 9)) / 100
                                        Dim n4 As Double = CDbl(sLetto.Substring(22, 9)) / 100

                                        ' Replacing the comma makes the file use a decimal point
                                        ' whatever the current culture is. For example, 12.5 is
                                        ' written as "12.50".
                                        sw.WriteLine(sSetFisc & vbTab & iIva & vbTab & n1.ToString("0.00").Replace(",", ".") & vbTab & n2.ToString("0.00").Replace(",", ".") & vbTab & n3.ToString("0.00").Replace(",", ".") & vbTab & n4.ToString("0.00").Replace(",", "."))
                                    End If
                                Next
                            End If
                        Next
                    End Using
                    'fine file .tmp
                    Rename(sFnOld, aCmd(1))

                Catch ex As Exception
                    LogErr("DdeCmd: " & cmd & vbTab & "Err: " & ex.Message)
                End Try
            Case "BARCODE"
                Dim sCode As String
                Dim iFormato As Integer
                Dim sCorrezErrore As String
                Dim sStampaInterpretazioneBC As String

                sCode = aCmd(1)
                iFormato = 0

                ' TryParse runs before the empty-code check, so a bad type is reported first.
                ' Fewer than five fields throws before either check. An empty correction becomes
                ' "2" and an empty interpretation becomes "3".
                If Int32.TryParse(aCmd(2), iFormato) = False Then
                    MyMsgBox("Il tipo Barcode non è valido  ", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, Nothing)
                    Exit Sub
                End If
                sCorrezErrore = aCmd(3)
                If sCorrezErrore = "" Then
                    sCorrezErrore = "2"
                End If
                sStampaInterpretazioneBC = aCmd(4)
                If sStampaInterpretazioneBC = "" Then
                    sStampaInterpretazioneBC = "3"
                End If

                ' A numeric type outside 1 to 5 is replaced by 4 instead of being rejected.
                If iFormato < 1 Or iFormato > 5 Then
                    iFormato = 4
                End If
                If sCode = "" Then
                    MyMsgBox("Il codice Barcode non è valido  ", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, Nothing)
                    Exit Sub
                End If

                ' For example, "BARCODE,12345,2,," sends "3023" + "02" + "2" + "3" + "005" +
                ' "12345".
                Write("3023" & iFormato.ToString("00") & sCorrezErrore & sStampaInterpretazioneBC & sCode.Length.ToString("000") & sCode, True)

            Case "BARCODEFINE"
                Dim sCode As String
                Dim iFormato As Integer
                Dim sCorrezErrore As String
                Dim sStampaInterpretazioneBC As String

                sCode = aCmd(1)
                iFormato = 0

                If Int32.TryParse(aCmd(2), iFormato) = False Then
                    MyMsgBox("Il tipo Barcode non è valido  ", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, Nothing)
                    Exit Sub
                End If
                sCorrezErrore = aCmd(3)
                If sCorrezErrore = "" Then
                    sCorrezErrore = "2"
                End If
                sStampaInterpretazioneBC = aCmd(4)
                If sStampaInterpretazioneBC = "" Then
                    sStampaInterpretazioneBC = "3"
                End If

                If iFormato < 1 Or iFormato > 5 Then
                    iFormato = 4
                End If
                If sCode = "" Then
                    MyMsgBox("Il codice Barcode non è valido  ", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, Nothing)
                    Exit Sub
                End If

                ' Same checks and layout as BARCODE; only the prefix differs.
                Write("3025" & iFormato.ToString("00") & sCorrezErrore & sStampaInterpretazioneBC & sCode.Length.ToString("000") & sCode, True)
            Case "NFBARCODE"
                Dim sCode As String
                Dim iFormato As Integer
                Dim sCorrezErrore As String
                Dim sStampaInterpretazioneBC As String

                sCode = aCmd(1)
                iFormato = 0

                If Int32.TryParse(aCmd(2), iFormato) = False Then
                    MyMsgBox("Il tipo Barcode non è valido  ", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, Nothing)
                    Exit Sub
                End If
                sCorrezErrore = aCmd(3)
                If sCorrezErrore = "" Then
                    sCorrezErrore = "2"
                End If
                sStampaInterpretazioneBC = aCmd(4)
                If sStampaInterpretazioneBC = "" Then
                    sStampaInterpretazioneBC = "3"
                End If

                If iFormato < 1 Or iFormato > 5 Then
                    iFormato = 4
                End If
                If sCode = "" Then
                    MyMsgBox("Il codice Barcode non è valido  ", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, Nothing)
                    Exit Sub
                End If
                ' This layout differs from BARCODE. The type is one digit, a literal "3" follows
                ' the two flags, and the length is padded to two digits. For example, "12345" with
                ' type 2 gives "302122330512345". A code of 100 or more characters gets a
                ' three-digit length.
                Write("3021" & iFormato.ToString("0") & sCorrezErrore & sStampaInterpretazioneBC & "3" & sCode.Length.ToString().PadLeft(2, "0") & sCode, True)

            Case "LOAD"
                ' This undoes the hiding done when the form is minimised, and keeps the window on
                ' top.
                ShowInTaskbar = True
                WindowState = FormWindowState.Normal
                TopMost = True
                Visible = True
            Case "GETRESO", "STARTRESO"
                'DDECmd,GETRESO,File.tmp,Barcode,,,,
                Dim sFnOld As String = Path.ChangeExtension(aCmd(1), ".tmp")
                If File.Exists(sFnOld) Then
                    File.Delete(sFnOld)
                End If
                If File.Exists(aCmd(1)) Then
                    Rename(aCmd(1), sFnOld)
                End If
                Dim CheckReso As String = "0" ' 0 errore, 1 ok, 2 non reso
                Dim sESitoPgm As String = ""
                Using sw As New StreamWriter(sFnOld, True)
                    Try
                        Dim sTipoReso As String = "1"
                        If Not ValidaParametriResoAnnullo(aCmd, False) Then
                            sESitoPgm = "Non sono stati forniti tutti i dati necessari per il Reso  "
                            Exit Try
                        End If
                        If sCmd = "GETRESO" Then
                            ' GETRESO sends type "9" and STARTRESO sends type "1".
                            sTipoReso = "9"
                        End If
                        If sCmd = "STARTRESO" And aCmd.Length = 6 Then
                            ' With exactly six fields, STARTRESO appends the length of field 5
                            ' without padding, then field 5 itself. For example, "ABC" adds
                            ' "3ABC".
                            frmWaitMessage.cmd = "7101R" & aCmd(2) & aCmd(3) & aCmd(4) & sTipoReso & aCmd(5).Length & aCmd(5)
                        Else
                            frmWaitMessage.cmd = "7101R" & aCmd(2) & aCmd(3) & aCmd(4) & sTipoReso
                        End If

                        ' The dialog runs frmWaitMessage.cmd and leaves its result in sEsito. Any
                        ' value other than "Errore" becomes CheckReso.
                        MyShowDialog(frmWaitMessage)
                        If frmWaitMessage.sEsito <> "Errore" Then
                            CheckReso = frmWaitMessage.sEsito
                            If sCmd = "GETRESO" And CheckReso = "1" Then
                                ' For a found document, GETRESO checks the price in field 6
                                ' against the VAT total at columns 4-12 of this query's reply. It
                                ' refuses with "2" when the price is higher once both are rounded
                                ' to two decimals.
                                If Write("12130200" & aCmd(5).PadLeft(2, "0"), True) = 0 Then
                                    Dim sLetto1 As String
                                    Dim nTotIva As Double
                                    Dim nPrezzoIva As Double
                                    Dim SuperaTotIva As Boolean
                                    sLetto1 = Read()
                                    nTotIva = CDbl(sLetto1.Substring(4, 9)) / 100
                                    nPrezzoIva = CDbl(aCmd(6).Replace(".", ","))
                                    SuperaTotIva = Math.Round(nPrezzoIva, 2) > Math.Round(nTotIva, 2)
                                    If SuperaTotIva Then
                                        sESitoPgm = "Non è possibile rendere questo articolo perchè supera il totale iva del DCV originale"
                                        CheckReso = "2"
                                    End If
                                End If
                            End If
                            ' This closes the session after every GETRESO that reached this point,
                            ' and after any refusal. A STARTRESO that returned "1" leaves the
                            ' session open.
                            If sCmd = "GETRESO" Or CheckReso = "2" Then
                                Write("71010", True)
                            End If

                            'Chiude la sessione di reso parziale
                            If sCmd = "GETRESO" Then
                                Exit Try
                            End If
                            ' Only STARTRESO reaches here, so a GETRESO refused by the dialog
                            ' result alone shows no message.
                            If CheckReso = "2" Then
                                sESitoPgm = "Reso non consentito su questo documento"
                            End If
                        Else
                            sESitoPgm = "Reso non consentito su questo documento  "
                            Exit Try
                        End If

                    Catch ex As Exception
                        LogErr("DdeCmd: " & cmd & vbTab & "Err: " & ex.Message)
                        ' Only the VAT check of a found document can fail here: the session is
                        ' closed and the return refused.
                        If CheckReso = "1" Then
                            Write("71010", True)
                            CheckReso = "0"
                        End If
                    End Try
                    ' The line is matricola, a tab and CheckReso: "0" for an error, "1" for
                    ' accepted, "2" for refused.
                    sw.WriteLine(GetRealMatricola() & vbTab & CheckReso)
                End Using
                Rename(sFnOld, aCmd(1))
                ' The reply file is already back under the caller's name before this modal message
                ' appears.
                If sESitoPgm <> "" Then
                    MyMsgBox(sESitoPgm, MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, Nothing)
                End If
            Case "ANNULLO"
                ' ANNULLO writes no reply file; the outcome is only shown in a message.
                Dim CheckAnnullo As String = "0" ' 0 errore, 1 ok
                Dim sESitoPgm As String = ""
                Try
                    Dim iStep As Integer = 0
                    If ValidaParametriResoAnnullo(aCmd, True) Then

                        ' The first request, ending in "0", asks for the document, and only a
                        ' reply of exactly "1" goes on. The second request, ending in "1", runs
                        ' through the wait dialog. Each failure closes the session with 71010.
                        If Write("7101A" & aCmd(2) & aCmd(3) & aCmd(4) & "0", True) = 0 Then
                            CheckAnnullo = Read()
                            If CheckAnnullo <> "1" Then
                                Write("71010", True)
                                sESitoPgm = "Documento non trovato o già annullato"
                                Exit Try
                            End If
                            frmWaitMessage.cmd = "7101A" & aCmd(2) & aCmd(3) & aCmd(4) & "1"
                            MyShowDialog(frmWaitMessage)
                            If frmWaitMessage.sEsito = "Errore" Then
                                Write("71010", True)
                                sESitoPgm = "Il documento non può essere annullato "
                                CheckAnnullo = "0"
                                Exit Try
                            End If
                        Else
                            sESitoPgm = "Il documento non può essere annullato "
                            Exit Try
                        End If

                        ' After a successful cancellation this Exit Try skips the message below.
                        ' That message is reached only when validation fails.
                        Exit Try
                    End If
                    sESitoPgm = "Il documento non può essere annullato "
                Catch ex As Exception
                    ' After an exception sESitoPgm may still be empty, and then only the log shows
                    ' the failure.
                    LogErr("DdeCmd: " & cmd & vbTab & "Err: " & ex.Message)
                End Try

                If sESitoPgm <> "" Then
                    MyMsgBox(sESitoPgm, MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, Nothing)
                End If
            Case "ENDRESO"
                'chiude la stampante fiscale e rimanda al programma
                Write("3011", True)
                Write("3013", True)
            Case "REPRINT"
                Dim nDocToRePrint As Integer
                If UBound(aCmd) > 0 Then
                    nDocToRePrint = Val(aCmd(1))
                End If
                ' A missing, zero, negative or non-numeric count means one document.
                If nDocToRePrint <= 0 Then nDocToRePrint = 1
                Write("1004", True)
                Dim sLetto1 As String
                sLetto1 = Read()
                Dim iTotGenFisc As Integer = CInt(sLetto1.Substring(0, 4))
                ' With a counter of 0 nothing is sent.
                If iTotGenFisc > 0 Then
                    ' The range ends at the latest counter value. For example, counter 120 and
                    ' count 3 give 118 to 120. The start is never below 1.
                    Dim nNumStart As Integer = iTotGenFisc - nDocToRePrint + 1
                    If nNumStart <= 0 Then nNumStart = 1
                    Write("1001", True)
                    sLetto1 = Read()
                    Dim DIn As Date = CDate("20" & sLetto1.Substring(4, 2) & "-" & sLetto1.Substring(2, 2) & "-" & sLetto1.Substring(0, 2) & " " & sLetto1.Substring(6, 2) & ":" & sLetto1.Substring(8, 2))
                    ' The range is paired with the printer's current date in ddMMyy form, and both
                    ' numbers are sent as four digits. The example above gives "0118" and "0120".
                    Write("8002" & Format(DIn, "ddMMyy") & Format(nNumStart, "0000") & Format(iTotGenFisc, "0000") & "0", True)
                End If
        End Select

        ' This runs after every command that did not exit early, so bSBT is true only for the one
        ' command that follows SBT. It uses the untrimmed first field, unlike sCmd, so " SBT"
        ' leaves it false. Early exits and exceptions keep the previous value.
        bSBT = UCase(aCmd(0)) = "SBT"
    End Sub


End Class
