' A Windows form takes technician, laboratory and operator codes and checks them locally: a
' checksum for 16-character codes and an 11-digit numeric check or a country-prefix format check
' for VAT-style numbers. It then builds command strings from a fixed numeric prefix and fields,
' each field preceded by its two-digit length. Most commands are handed to frmWaitCmd and shown
' through MyShowDialog, and the result is then read from bCmdRes. Two buttons call CefDll.Write
' directly instead. Status labels are refilled from CefDll.AttivazioneRT after
' frmMain.RT_LeggiStato has run. Once the unlock code is accepted, bCodSuper keeps the non-status
' tabs open for the life of the form.
Imports iptb

Public Class frmCEFToolsRT
    ''' <summary>
    ''' Read after each wait dialog closes to decide success. This class never assigns it, so
    ''' whatever sets it must do so before MyShowDialog returns.
    ''' </summary>
    Public bCmdRes As Boolean

    ''' <summary>
    ''' These values match the Tag of the three event radio buttons and are the single digit added
    ''' after the prefix in btnEvento's command.
    ''' </summary>
    Const E_FuoriServizio As Integer = 1
    Const E_Disattivazione As Integer = 2
    Const E_Dismissione As Integer = 3

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    'Valido codice fiscale
    Private Function MyIsCF(ByVal txt As String, ByVal OnlyTest As Boolean) As Boolean
        ' Accepts a 16-character code by checksum and hands any other length to MyIsPI. The first
        ' 15 characters are weighted and summed, and the 16th must equal 'A' plus the sum mod 26.
        ' OnlyTest only suppresses the message boxes; every caller here passes True and shows its
        ' own message.
        Dim c As String
        Dim V As Char
        Dim i As Integer
        Dim ntmp As Integer
        Dim sd As String
        Dim st As String = "0123456789"
        Dim snum As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        sd = "BAKPLCQDREVOSFTGUHMINJWZYX"

        Dim i1 As Integer = 0
        ' Checked on the untrimmed text: any value longer than 3 characters that starts with an
        ' underscore is accepted without further checks.
        If txt.Length > 3 And txt.Substring(0, 1) = "_" Then
            Return True
        End If
        ' Blank input counts as valid here, so callers must reject empty fields themselves, as the
        ' button handlers do.
        If txt.Trim = "" Then Return True
        txt = txt.Trim

        If txt.Length = 16 Then
            For i = 1 To 15
                c = Mid(txt, i, 1).ToUpper
                ' Digits are turned into letters by position ('0' becomes A, '5' becomes F), so a
                ' digit scores the same as the matching letter A–J.
                ntmp = st.IndexOf(c) + 1
                If ntmp <> 0 Then c = Chr(Asc("A") + ntmp - 1)
                If snum.IndexOf(c) + 1 = 0 Then
                    If Not OnlyTest Then MsgBox("Codice non valido")
                    Return False
                End If
                ' Even positions (1-based) add the letter's alphabet index, so 'C' or '2' adds 2.
                ' Odd positions add the letter's index in the sd ordering instead.
                If i Mod 2 = 0 Then
                    i1 += snum.IndexOf(c)
                Else
                    i1 += sd.IndexOf(c)
                End If
            Next
            V = Chr(Asc("A") + (i1 Mod 26))
            If Microsoft.VisualBasic.Right(txt, 1).ToUpper <> V Then
                If Not OnlyTest Then MsgBox("Codice non valido")
                Return False
            End If
            Return True
        End If
        If MyIsPI(txt, True) Then
            Return True
        End If
        If Not OnlyTest Then MsgBox("Codice non valido")
        Return False
    End Function
    ''' <summary>
    ''' Compares st with the pattern f one character at a time, and their lengths must match
    ''' exactly. In the pattern, '9' needs a digit, 'L' a letter, 'X' a letter or digit, and 'S' a
    ''' letter, digit, '+' or '*'. Any other pattern character accepts anything. Input is uppercased
    ''' first, so lowercase letters pass 'L'. Two empty strings match.
    ''' </summary>
    Private Function CheckFormat(ByVal st As String, ByVal f As String) As Boolean
        Dim i As Integer
        Dim Tmp As String
        Dim campo As String
        If st.Length <> f.Length Then Return False
        For i = 1 To st.Length
            Tmp = Mid(st, i, 1).ToUpper
            campo = Mid(f, i, 1)
            If campo = "9" Then
                If Not IsNumeric(Tmp) Or Tmp < "0" Or Tmp > "9" Then Return False
            ElseIf campo = "L" Then
                If Asc(Tmp) < 65 Or Asc(Tmp) > 90 Then Return False
            ElseIf campo = "X" Then
                If (Asc(Tmp) < 65 Or Asc(Tmp) > 90) And (Asc(Tmp) < 48 Or Asc(Tmp) > 57) Then Return False
            ElseIf campo = "S" Then
                If (Asc(Tmp) < 65 Or Asc(Tmp) > 90) And (Asc(Tmp) < 48 Or Asc(Tmp) > 57) And Asc(Tmp) <> 43 And Asc(Tmp) <> 42 Then Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Checks an 11-digit number by the rule coded here. Digits in odd positions 1–10 are added as
    ''' they are. Digits in even positions are doubled, and the digits of the result are summed. The
    ''' 11th digit must equal (10 − last digit of the total) mod 10. Example "12345678903": the odd
    ''' digits 1, 3, 5, 7 and 9 give 25; the doubled even digits give 4, 8, 3, 7 and 0, which is 22;
    ''' the total is 47, and 10 − 7 = 3 matches the last digit.
    ''' </summary>
    Private Function MyIsPI_IT(ByVal txt As String, ByVal OnlyTest As Boolean) As Boolean
        Dim i As Integer
        Dim ctrl As Integer
        Dim tmp As String
        Dim z As Integer
        Dim ctrl1 As String
        If txt.Trim = "" Then Return True
        If Not CheckFormat(txt, "99999999999") Then Return False
        For i = 1 To 10
            z = Val(Mid(txt, i, 1))
            If i Mod 2 = 0 Then
                ctrl1 = CStr(z * 2)
                If ctrl1.Length <> 1 Then
                    ctrl += Val(Microsoft.VisualBasic.Left(ctrl1, 1)) + Val(Microsoft.VisualBasic.Right(ctrl1, 1))
                Else
                    ctrl += z * 2
                End If
            Else
                ctrl += z
            End If
        Next
        tmp = CStr(ctrl)
        ctrl = (10 - Val(Microsoft.VisualBasic.Right(tmp, 1)))
        ' The mod turns a total ending in 0 into a check digit of 0 instead of 10.
        ctrl = ctrl Mod 10
        If Val(Microsoft.VisualBasic.Right(txt, 1)) <> ctrl Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Trims the input and rejects anything under 3 characters. An 11-character value whose first
    ''' two characters are numeric goes to the Italian check. Otherwise the first two letters,
    ''' case-insensitive, pick a format that the rest of the string must match through CheckFormat.
    ''' An unknown prefix returns False. Any exception is logged through frmMain.LogErr and reported
    ''' as invalid.
    ''' </summary>
    Private Function MyIsPI(ByVal txt As String, ByVal OnlyTest As Boolean) As Boolean

        Try
            Dim tmp As String
            tmp = txt.Trim
            If tmp.Length < 3 Then
                Return False
            End If
            If tmp.Length = 11 And IsNumeric(Microsoft.VisualBasic.Left(tmp, 2)) Then
                Return MyIsPI_IT(tmp, OnlyTest)
            End If

            Select Case Microsoft.VisualBasic.Left(tmp, 2).ToUpper
                Case "IT"
                    'partita iva italiana
                    Return MyIsPI_IT(Mid(tmp, 3, tmp.Length - 2), True)
                Case "SM" 'San Marino
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999")
                Case "AT"
                    If tmp.Length < 4 Then
                        Return False
                    Else
                        ' For this prefix the third character must be "U", and the digits start at
                        ' position 4.
                        Return CheckFormat(Mid(tmp, 4, tmp.Length - 3), "99999999") And Mid(tmp, 3, 1) = "U"
                    End If
                Case "BE"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999") Or CheckFormat(Mid(tmp, 3, tmp.Length - 2), "9999999999")
                Case "CY"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999999L")
                Case "CZ"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999999") Or CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999") Or CheckFormat(Mid(tmp, 3, tmp.Length - 2), "9999999999")
                Case "DE"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999")
                Case "DK"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999999")
                Case "EE"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999")
                Case "EL"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999")
                Case "ES"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "L99999999") Or CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999999L") Or CheckFormat(Mid(tmp, 3, tmp.Length - 2), "L9999999L")
                Case "FI"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999999")
                Case "FR"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "XX999999999")
                Case "GB"
                    If tmp.Length < 6 Then
                        Return False
                    Else
                        ' VB's And binds tighter than Or, so this accepts 9 or 12 digits, or "GD"
                        ' or "HA" followed by exactly 3 digits. "GD123" is 7 characters in total,
                        ' which is why at least 6 are required.
                        Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999") Or _
                        CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999999") Or _
                        CheckFormat(Mid(tmp, 5, tmp.Length - 2), "999") And Mid(tmp, 3, 2) = "GD" Or _
                        CheckFormat(Mid(tmp, 5, tmp.Length - 2), "999") And Mid(tmp, 3, 2) = "HA"
                    End If
                Case "HU"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999999")
                Case "IE"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "9S99999L")
                Case "LT"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999") Or CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999999")
                Case "LU"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999999")
                Case "LV"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999999999")
                Case "MT"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999999")
                Case "NL"
                    ' The pattern's 'L' falls at position 12 of the full string, and that letter
                    ' must also be "B".
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999L99") And Mid(tmp, 12, 1) = "B"
                Case "PL"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "9999999999")
                Case "PT"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999")
                Case "SE"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999999")
                Case "SI"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "99999999")
                Case "SK"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "9999999999")
                Case "RU"
                    Return CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999999999")
                Case "CH"
                    ' Six digits after "CH" are accepted. When the value is exactly 12 characters
                    ' and starts with "CHE", the result is replaced by a check of the 9 digits
                    ' after "CHE".
                    Dim bCH As Boolean = CheckFormat(Mid(tmp, 3, tmp.Length - 2), "999999")
                    If Microsoft.VisualBasic.Left(tmp, 3).ToUpper = "CHE" And tmp.Length = 12 Then
                        bCH = CheckFormat(Mid(tmp, 4, 9), "999999999")
                    End If
                    Return bCH
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            frmMain.LogErr(ex.Message)
            Return False
        End Try
    End Function

    Private Sub btnGeneraChiave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneraChiave.Click
        ' The default button is No, so pressing Enter cancels. The command carries no data fields.
        If MsgBox("Confermi la generazione della chiave privata ? ", vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub

        frmWaitCmd.cmd = "64011"
        MyShowDialog(frmWaitCmd)
    End Sub

    Private Sub btnCensimento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCensimento.Click
        Dim cmd As String
        ' Both values go through MyIsCF, so each may be a 16-character code or a VAT-style number.
        If txtCensimentoCFT.Text.Trim = "" Or txtCensimentoPIL.Text.Trim = "" Then
            MsgBox("Inserire tutti i dati")
            Return
        End If
        If Not MyIsCF(txtCensimentoCFT.Text.Trim, True) Then
            MsgBox("Codice Fiscale del tecnico non valido")
            Return
        End If
        If Not MyIsCF(txtCensimentoPIL.Text.Trim, True) Then
            MsgBox("P.Iva laboratorio non valida")
            Return
        End If

        ' Each field is its two-digit length followed by the uppercased value; a 16-character code
        ' becomes "16" plus the code, and 5 characters give "05". Right keeps only the last two
        ' digits of the length.
        cmd = "64012" & Microsoft.VisualBasic.Right("00" & txtCensimentoCFT.Text.Trim.Length, 2) & txtCensimentoCFT.Text.Trim.ToUpper
        cmd &= Microsoft.VisualBasic.Right("00" & txtCensimentoPIL.Text.Trim.Length, 2) & txtCensimentoPIL.Text.Trim.ToUpper

        frmWaitCmd.cmd = cmd
        MyShowDialog(frmWaitCmd)

    End Sub

    Private Sub lblAttivazioneCFT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAttivazioneCFT.Click

    End Sub

    Private Sub btnAttivazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAttivazione.Click
        ' The activation checkbox must be ticked to proceed, so chkAttivaRT.Checked is always True
        ' in the rest of this method.
        If txtAttivazioneCFT.Text.Trim = "" Or txtAttivazionePIL.Text.Trim = "" Or txtAttivazioneCFE.Text.Trim = "" Or chkAttivaRT.Checked = False Then
            MsgBox("Inserire tutti i dati")
            Return
        End If

        If Not MyIsCF(txtAttivazioneCFT.Text.Trim, True) Then
            MsgBox("Codice Fiscale del tecnico non valido")
            Return
        End If
        If Not MyIsCF(txtAttivazionePIL.Text.Trim, True) Then
            MsgBox("P.Iva laboratorio non valida")
            Return
        End If

        If Not MyIsCF(txtAttivazioneCFE.Text.Trim, True) Then
            MsgBox("Codice Fiscale esercente non valido")
            Return
        End If


        Dim bAttivazione As Boolean = True
        ' A chosen date earlier than the current moment means activation is not scheduled for
        ' later.
        If chkAttivaRT.Checked And dtpAttivazioneData.Value < DateTime.Now Then
            bAttivazione = False
        End If

        Dim cmd As String
        Dim TmpCFE As String
        Dim TmpCFT As String
        Dim TmpPIL As String
        Dim TmpCurDate As String
        Dim TmpDataAttivazione As String
        Dim Tmp As Integer
        Dim bNextRtx As Boolean

        Dim s1 As String
        Dim s2 As String

        ' Both dates are formatted as ddMMyy; for example, 15 March 2030 gives "150330".
        ' Substring(2) keeps the last two digits of a four-digit year.
        Tmp = DatePart(DateInterval.Day, dtpAttivazioneData.Value)
        s1 = Tmp.ToString.PadLeft(2, "0")
        Tmp = DatePart(DateInterval.Month, dtpAttivazioneData.Value)
        s2 = Tmp.ToString().PadLeft(2, "0")
        Tmp = DatePart(DateInterval.Year, dtpAttivazioneData.Value)
        TmpDataAttivazione = s1 & s2 & Tmp.ToString().Substring(2)

        Tmp = DatePart(DateInterval.Day, Date.Now)
        s1 = Tmp.ToString.PadLeft(2, "0")
        Tmp = DatePart(DateInterval.Month, Date.Now)
        s2 = Tmp.ToString().PadLeft(2, "0")
        Tmp = DatePart(DateInterval.Year, Date.Now)
        TmpCurDate = s1 & s2 & Tmp.ToString().Substring(2)

        TmpCFT = Microsoft.VisualBasic.Right("00" & txtAttivazioneCFT.Text.Trim.Length, 2) & txtAttivazioneCFT.Text.Trim
        TmpPIL = Microsoft.VisualBasic.Right("00" & txtAttivazionePIL.Text.Trim.Length, 2) & txtAttivazionePIL.Text.Trim
        TmpCFE = Microsoft.VisualBasic.Right("00" & txtAttivazioneCFE.Text.Trim.Length, 2) & txtAttivazioneCFE.Text.Trim

        ' Only a date that is not today and not in the past counts as scheduled. That date gets a
        ' trailing "0" ("1503300"); any other case sends "0000001". Both forms are 7 characters.
        bNextRtx = chkAttivaRT.Checked And TmpDataAttivazione <> TmpCurDate And bAttivazione
        TmpDataAttivazione = IIf(bNextRtx, TmpDataAttivazione & "0", "0000001")

        cmd = "64013" & TmpCFT.ToUpper & TmpPIL.ToUpper & TmpCFE.ToUpper & TmpDataAttivazione
        frmWaitCmd.cmd = cmd
        MyShowDialog(frmWaitCmd)
        ' After an immediate activation succeeds, the status is re-read. A scheduled activation
        ' that succeeds shows nothing, and any failure shows a message.
        If bCmdRes And Not bNextRtx Then
            frmMain.RT_LeggiStato()
        Else
            If bCmdRes = False Then
                MsgBox("Si sono verificati dei problemi nella procedura di attivazione")
            End If
        End If
    End Sub
    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage3.Click

    End Sub

    Private Sub frmCEFToolsRT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The status labels are filled first, and the event combo starts with the FuoriServizio
        ' codes.
        aggiornaStatoRT()
        CaricaComboEvento(E_FuoriServizio)
    End Sub

    Private Sub chkAttivaRT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAttivaRT.CheckedChanged
        dtpAttivazioneData.Visible = chkAttivaRT.Checked
    End Sub

    Private Sub btnServizio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServizio.Click
        If MsgBox("Confermi l'esecuzione della procedura di messa in servizio ? ", vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub

        ' Unlike most commands, this one goes straight to CefDll.Write and treats a return of 0 as
        ' success. bCmdRes is not involved.
        If CefDll.Write("64015000000", True) = 0 Then
            MsgBox("Messa in servizio ultimata correttamente")
        Else
            MsgBox("Si sono verificati dei problemi nella procedura di attivazione")
        End If
    End Sub

    Private Sub btnIntTecnicoSTART_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIntTecnicoSTART.Click
        Try
            If MsgBox("Confermi l'inizio della procedura di verifica ? ", vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub

            ' Also written directly. Any exception, including one from the dialog, is logged
            ' instead of shown.
            If CefDll.Write("64040", False) = 0 Then
                MsgBox("Procedura di Verifica iniziata")
            Else
                MsgBox("Si sono verificati dei problemi nell'inizializzazione della procedura di verifica")
            End If
        Catch ex As Exception
            frmMain.LogErr(ex.Message)
        End Try
    End Sub

    Private Sub btnIntTecnicoEND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIntTecnicoEND.Click
        If txtIntTecnicoCFT.Text.Trim = "" Or txtIntTecnicoPIL.Text.Trim = "" Or cbxIntTecnicoCIT.SelectedIndex < 0 Or txtIntTecnicoNote.Text.Trim = "" Then
            MsgBox("Inserire tutti i dati")
            Return
        End If

        If Not MyIsCF(txtIntTecnicoCFT.Text.Trim, True) Then
            MsgBox("Codice Fiscale del tecnico non valido")
            Return
        End If
        If Not MyIsCF(txtIntTecnicoPIL.Text.Trim, True) Then
            MsgBox("P.Iva laboratorio non valida")
            Return
        End If

        Dim nTmp As Integer
        Dim TmpCFT As String
        Dim TmpPIL As String
        Dim TmpDES As String
        Dim tipoV As String
        Dim cmd As String

        ' The note's length is taken from the untrimmed text, so any leading or trailing spaces
        ' are counted and sent.
        nTmp = txtIntTecnicoCFT.Text.Trim.Length
        TmpCFT = CStr(nTmp).PadLeft(2, "0") & txtIntTecnicoCFT.Text.Trim
        nTmp = txtIntTecnicoPIL.Text.Trim.Length
        TmpPIL = CStr(nTmp).PadLeft(2, "0") & txtIntTecnicoPIL.Text.Trim
        nTmp = txtIntTecnicoNote.Text.Length
        TmpDES = CStr(nTmp).PadLeft(2, "0") & txtIntTecnicoNote.Text

        ' The verification type is the 1-based position of the selected combo item, sent as a
        ' single digit.
        nTmp = cbxIntTecnicoCIT.SelectedIndex + 1
        tipoV = CStr(nTmp)

        cmd = "64041" & tipoV & TmpCFT.ToUpper & TmpPIL.ToUpper & TmpDES.ToUpper

        frmWaitCmd.cmd = cmd
        MyShowDialog(frmWaitCmd)
        ' The second command runs only if the first succeeded. The fields are reset only when both
        ' succeed.
        If bCmdRes = False Then
            MsgBox("Si sono verificati dei problemi nella scrittura dei dati di veridica")
        Else
            frmWaitCmd.cmd = "2002"
            MyShowDialog(frmWaitCmd)
            If bCmdRes = False Then
                MsgBox("Si sono verificati dei problemi durante chiusura eseguita per ultimare l'intervento tecnico")
            Else
                MsgBox("Procedura ultimata correttamente." & vbCrLf & "L'intervento è stato inserito nel file xml e verrà spedito con la chiusura fiscale")
                txtIntTecnicoCFT.Text = ""
                txtIntTecnicoPIL.Text = ""
                cbxIntTecnicoCIT.SelectedIndex = 0
                cbxIntTecnicoCIT.Text = "Selezionare una voce"
                txtIntTecnicoNote.Text = ""
            End If
        End If


    End Sub

    ''' <summary>
    ''' Set when the unlock code is first accepted. It is never reset, so later tab changes on this
    ''' form instance don't prompt again.
    ''' </summary>
    Dim bCodSuper As Boolean = False

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim tmp As String
        Dim dlg As MyInputBox
        ' Tab 0 is the status tab and is refreshed on each visit. Every other tab needs the unlock
        ' code. Setting SelectedIndex back to 0 fires this handler again, which refreshes the
        ' status.
        If TabControl1.SelectedIndex = 0 Then
            aggiornaStatoRT()
        Else
            If Not bCodSuper Then
                dlg = New MyInputBox

                tmp = ""
                If dlg.ShowDialog("Inserire la password di sblocco per entrare nei menù RT", "Password", "", tmp, False) = Windows.Forms.DialogResult.Cancel Then
                    TabControl1.SelectedIndex = 0
                    Return
                End If
                If tmp <> "147896" And tmp <> "3698741" Then
                    TabControl1.SelectedIndex = 0
                    MsgBox("Il codice inserito non è valido")
                    Return
                Else
                    bCodSuper = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows "SI" in green for True and "NO" in red for False.
    ''' </summary>
    Public Sub AggiornaControlloStatoRT(ByVal tmplbl As Label, ByVal Attivo As Boolean)
        tmplbl.Text = IIf(Attivo, "SI", "NO")
        tmplbl.ForeColor = IIf(Attivo, Color.Green, Color.Red)
    End Sub
    Public Sub aggiornaStatoRT()
        ' The status is read before the labels are filled, because they all come from
        ' CefDll.AttivazioneRT.
        frmMain.RT_LeggiStato()
        lblStatoModAttR.Text = IIf(CefDll.AttivazioneRT.RT, "RT", "MF")
        lblStatoModAttR.ForeColor = IIf(CefDll.AttivazioneRT.RT, Color.Green, Color.Red)
        AggiornaControlloStatoRT(lblStatoChiGenR, CefDll.AttivazioneRT.generateChiavi)
        AggiornaControlloStatoRT(lblStatoCenR, CefDll.AttivazioneRT.Censita)
        AggiornaControlloStatoRT(lblStatoAttR, CefDll.AttivazioneRT.Attivazione)
        AggiornaControlloStatoRT(lblStatoInSerR, CefDll.AttivazioneRT.InService)
        AggiornaControlloStatoRT(lblInMagazzinoR, CefDll.AttivazioneRT.InMagazzino)
        lblStatoDataMessaSerR.Text = CefDll.AttivazioneRT.DataAttivazioneRT
        ' The activation date is shown only while it lies in the future.
        lblStatoDataMessaSerR.Visible = CefDll.AttivazioneRT.DataAttivazioneRT > DateTime.Now
        ' The suspend button is hidden while the status reports InMagazzino.
        btnSospendi.Visible = Not CefDll.AttivazioneRT.InMagazzino
    End Sub

    ''' <summary>
    ''' Shared by the three event radio buttons. It fires both for the button being unchecked and
    ''' for the one being checked, and only the checked one reloads the combo. The Tag must hold 1,
    ''' 2 or 3 to match the constants.
    ''' </summary>
    Private Sub optEvento_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEventoFuoriServizio.CheckedChanged, optEventoDisattivazione.CheckedChanged, optEventoDismissione.CheckedChanged
        Dim rdSender As RadioButton
        Dim tipo As Integer
        rdSender = CType(sender, RadioButton)
        tipo = rdSender.Tag
        If rdSender.Checked Then
            CaricaComboEvento(tipo)
        End If
    End Sub
    Public Sub CaricaComboEvento(ByVal Tipo As Integer)
        ' Dismissal asks for the code every time. Cancel, like a wrong code, reverts to
        ' FuoriServizio.
        If Tipo = E_Dismissione Then
            Dim dlg As MyInputBox
            Dim tmp As String
            dlg = New MyInputBox

            tmp = ""
            If dlg.ShowDialog("Inserire la password di sblocco per dismissione", "Password", "", tmp, False) = Windows.Forms.DialogResult.Cancel Then
                ' Checking the FuoriServizio button fires optEvento_CheckedChanged, which reloads
                ' the combo with the FuoriServizio codes before this call returns.
                optEventoFuoriServizio.Checked = True
                Return
            End If
            If tmp <> "147896" And tmp <> "3698741" Then
                optEventoFuoriServizio.Checked = True
                Return
            End If
        End If
        ' Every item starts with a 5-digit code followed by " - ". btnEvento reads the first 5
        ' characters, and the description handler reads from index 8.
        cmbEventoCodice.Items.Clear()
        Select Case Tipo
            Case E_FuoriServizio
                cmbEventoCodice.Items.Add("00600 - Memoria esaurita")
                cmbEventoCodice.Items.Add("00601 - Altro")
                cmbEventoCodice.Items.Add("00607 - Malfunzionamento")
                cmbEventoCodice.Items.Add("00608 - Magazzino")
            Case E_Disattivazione
                cmbEventoCodice.Items.Add("00601 - Altro")
                cmbEventoCodice.Items.Add("00603 - Cessione")
                cmbEventoCodice.Items.Add("00604 - Furto")
            Case E_Dismissione
                cmbEventoCodice.Items.Add("00601 - Altro")
                cmbEventoCodice.Items.Add("00606 - Smaltimento")
                cmbEventoCodice.Items.Add("00609 - Memoria di riepilogo esaurita")
        End Select
        cmbEventoCodice.Text = "Selezionare un evento"
        txtEventoDescrizione.Text = ""
    End Sub

    Private Sub btnEvento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvento.Click
        Dim TipoE As String
        Dim Motivo As String
        Dim i As Integer
        Dim cmd As String
        i = E_FuoriServizio
        ' i stays E_FuoriServizio unless one of the other two radio buttons is checked.
        If cmbEventoCodice.SelectedIndex = -1 Or txtEventoDescrizione.Text.Trim = "" Then
            MsgBox("Inserire tutti i dati")
            Return
        End If
        TipoE = cmbEventoCodice.Text.Substring(0, 5)

        ' The description is trimmed, cut to 50 characters, and given its two-digit length. For
        ' example, Disattivazione with "00604 - Furto" and the description "Furto" builds the
        ' prefix, then "2", then "00604", then "05FURTO".
        Motivo = Microsoft.VisualBasic.Left(txtEventoDescrizione.Text.Trim(), 50)
        Motivo = Motivo.Length.ToString().PadLeft(2, "0") & Motivo

        If optEventoDisattivazione.Checked Then
            i = E_Disattivazione
        ElseIf optEventoDismissione.Checked Then
            i = E_Dismissione
        End If

        cmd = "6402" & i & TipoE & Motivo.ToUpper

        frmWaitCmd.cmd = cmd
        MyShowDialog(frmWaitCmd)
        If bCmdRes = False Then
            MsgBox("Si sono verificati dei problemi nella gestione dell'evento")
        Else
            MsgBox("Procedura ultimata correttamente.")
        End If
    End Sub

    Private Sub cmbEventoCodice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEventoCodice.SelectedIndexChanged
        Dim cmbSender As ComboBox
        cmbSender = CType(sender, ComboBox)
        ' Drops the 8-character "NNNNN - " prefix, so "00604 - Furto" fills in "Furto". The user
        ' may then edit the text.
        txtEventoDescrizione.Text = cmbSender.Text.Substring(8)
    End Sub

    Private Sub btnSospendi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSospendi.Click
        ' Hidden while frmMain's modal steps run, as MyShowDialog does: a dialog opened over this
        ' modal form while it stays the active one can't close.
        Me.Hide()
        frmMain.SospendiAttivita()
        Me.Show()
        ' The status is refreshed after frmMain.SospendiAttivita returns, since suspending can
        ' change the InMagazzino flag and with it the suspend button.
        aggiornaStatoRT()
    End Sub

    ''' <summary>
    ''' The wait dialog is modal and this form is hidden meanwhile. Callers read bCmdRes only after
    ''' this returns.
    ''' </summary>
    Public Sub MyShowDialog(ByVal mFrm As Form)
        Me.Hide()
        mFrm.ShowDialog()
        Me.Show()
    End Sub

End Class
