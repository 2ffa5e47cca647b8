' Drives the fiscal printer through CefDll command strings for the end-of-day closing, the export
' of daily takings, suspension of activity, and footer and logo printing, and tracks the printer's
' RT state. Commands that wait on the device run inside modal forms (frmWaitCmd, frmWaitExport)
' shown through MyShowDialog, which hides the main form meanwhile. The routines pass their
' parameters by setting fields on those forms before showing them. A timer polls whether the
' printer may switch to RT mode. The flags in CefDll.AttivazioneRT decide which steps EseguiEod
' takes, and WriteRtState saves them to disk. ValidaParametriResoAnnullo and ErroreMatricola check
' return or void parameters and fall back to frmReso for missing values.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


	''' <summary>
	''' Unless both bounds are positive, only the last closure number from MF_LeggiLastZ is
	''' exported, and giving just one bound ignores both. With both bounds, the range must be
	''' ascending and must not exceed that number. For nStart=5, nStop=12 and LastZ=20 the dialog
	''' receives "0005" and "0012".
	''' </summary>
	Public Sub EsportaCorrispettivi(Optional ByVal nStart As Integer = 0, Optional ByVal nStop As Integer = 0)
		Dim LastZ As Integer = MF_LeggiLastZ
        Dim sFrom As String
        Dim sTo As String

        If nStart > 0 And nStop > 0 Then
            If nStop < nStart Then
                MyMsgBox("Attenzione .... Il numero di partenza è maggiore di quello di arrivo." & vbCrLf & _
                         "Il programma potrebbe avere comportamenti imprevisti.", MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            ElseIf nStart > LastZ Or nStop > LastZ Then
                MyMsgBox("Attenzione .... Il numero più alto di chiusura che puo essere inserito è " & CStr(LastZ), MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            Else
                sFrom = nStart.ToString.PadLeft(4, "0")
                sTo = nStop.ToString.PadLeft(4, "0")
                frmWaitExport.iDa = sFrom
                frmWaitExport.ia = sTo
            End If
        Else
            frmWaitExport.iDa = LastZ
            frmWaitExport.ia = LastZ
        End If
        frmWaitExport.sRoutine = "Corrispettivi"
        MyShowDialog(frmWaitExport)
    End Sub

    ''' <summary>
    ''' Does nothing if the printer is already in warehouse state. The confirmation defaults to No,
    ''' so pressing Enter cancels.
    ''' </summary>
    Public Sub SospendiAttivita()
        If CefDll.AttivazioneRT.InMagazzino = True Then Exit Sub
        If MyMsgBox("Confermi la sospensione temporanea dell'attività ? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Nothing) = MsgBoxResult.No Then Exit Sub
        frmWaitCmd.cmd = "640210060809MAGAZZINO"
        MyShowDialog(frmWaitCmd)

        ' The outcome is taken from frmCEFToolsRT.bCmdRes after the wait dialog closes, not from
        ' the dialog itself.
        If frmCEFToolsRT.bCmdRes = False Then
            MsgBox("Si sono verificati dei problemi nella gestione dell'evento")
            Exit Sub
        End If

        MsgBox("Procedura ultimata correttamente.")
    End Sub

    ''' <summary>
    ''' Sends query 1010 and returns True only when the write returns 0 and the answer's eighth
    ''' character (index 7) is "0". A failed write or an answer shorter than 8 characters gives
    ''' False. For the answer "00000000" the result is True.
    ''' </summary>
    Private Function MF_DayIsOpen() As Boolean
        Dim iRes As Integer
        Dim Answer As String

        iRes = CefDll.Write("1010", True)
        If iRes = 0 Then
            Answer = CefDll.Read()
            If Answer.Length >= 8 AndAlso Answer.Substring(7, 1) = "0" Then
                Return True
            Else
                Return False
            End If
        End If
        Return False
    End Function
    Private Sub TimerCambioStatoRT_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerCambioStatoRT.Tick
        ' Disabled for the whole handler so that the message box or state read cannot start a
        ' second tick inside this one while it pumps messages.
        TimerCambioStatoRT.Enabled = False
        ' This exit skips the re-enable at the end, so once RT is active the timer stays off from
        ' here.
        If CefDll.AttivazioneRT.RT Then Exit Sub
        ' The warning appears only when VerificaDataRT(True) passes and the day is still open;
        ' otherwise the RT state is re-read.
        If VerificaDataRT(True) = True Then
            If MF_DayIsOpen() = True Then
                ' 262144 (&H40000), which MyMsgBox also adds, is no MsgBoxStyle name: it is the
                ' Windows topmost flag, which keeps the warning in front.
                MsgBox("ATTENZIONE ... ESEGUIRE LA CHIUSURA FISCALE PER CONSENTIRE IL PASSAGGIO ALLA MODALITA' RT", CType(262144, MsgBoxStyle))
            Else
                RT_LeggiStato()
            End If
        End If
        TimerCambioStatoRT.Enabled = True
    End Sub

    ''' <summary>
    ''' With bSolo2002 the opening command and the optional reports are skipped. When a matricola is
    ''' known, command 2002 runs inside the wait dialog and may be followed by the takings export
    ''' and a state refresh. Without a matricola, 2002 is written directly and no dialog is shown.
    ''' </summary>
    Public Sub EseguiEod(Optional ByVal bSolo2002 As Boolean = False)
        If bSolo2002 = False Then
            CefDll.Write("30161", True)
            If chkStampaRapportoRepartiInEOD.Checked = True Then CefDll.Write("220206", True)
            If chkStampaRapportoFinanziarioInEOD.Checked = True Then CefDll.Write("220202", True)
        End If
        If CefDll.AttivazioneRT.MatricolaRT <> "" Then
            If chkCEFDLLDebug.Checked = True Then
                Dim sTmp As String
                CefDll.Write("1104", True)
                sTmp = CefDll.Read
                CefDll.Write("1115", True)
                sTmp = CefDll.Read
            End If
            frmWaitCmd.cmd = "2002"
            If CefDll.AttivazioneRT.RT Then
                frmWaitCmd.lblWait.Text = "Attendere comunicazione dati in corso"
            Else
                frmWaitCmd.lblWait.Text = "Attendere il termine della procedura di chiusura"
            End If
            MyShowDialog(frmWaitCmd)
            ' frmWaitCmd is shared, so the label is set back to its default; otherwise the closing
            ' text would stay for the next command.
            frmWaitCmd.lblWait.Text = "Attendere comunicazione dati in corso"
            ' The export runs only for RT printers not flagged OldPrinterRT. It uses the default
            ' arguments, so it exports just the last closure.
            If CefDll.AttivazioneRT.RT And chkExportCorrispettivi.Checked = True And CefDll.AttivazioneRT.OldPrinterRT = False Then
                EsportaCorrispettivi()
            End If
            ' The state is re-read when not in RT, or in RT but in warehouse state; an RT printer
            ' in service skips it.
            If CefDll.AttivazioneRT.RT = False Or (CefDll.AttivazioneRT.RT And CefDll.AttivazioneRT.InMagazzino = True) Then RT_LeggiStato()
        Else
            CefDll.Write("2002", True)
        End If
    End Sub

    ''' <summary>
    ''' Writes to RTState.tmp first and then moves it over RTState.txt, so the text file never holds
    ''' half-written content, though it briefly does not exist between the delete and the move. Each
    ''' line is key=value with 1 or 0 for the flags, for example "StatoRT=1".
    ''' </summary>
    Private Sub WriteRtState()
        Dim tmpname As String = My.Application.Info.DirectoryPath & "\" & "RTState.tmp"
        Dim filename As String = My.Application.Info.DirectoryPath & "\" & "RTState.txt"


        Using TWFile As New System.IO.StreamWriter(tmpname, False)
            TWFile.WriteLine("StatoRT=" & IIf(CefDll.AttivazioneRT.RT = True, "1", "0"))
            TWFile.WriteLine("GenerateChiavi=" & IIf(CefDll.AttivazioneRT.generateChiavi = True, "1", "0"))
            TWFile.WriteLine("Censita=" & IIf(CefDll.AttivazioneRT.Censita = True, "1", "0"))
            TWFile.WriteLine("Attivata=" & IIf(CefDll.AttivazioneRT.Attivazione = True, "1", "0"))
            TWFile.WriteLine("In Servizio=" & IIf(CefDll.AttivazioneRT.InService = True, "1", "0"))
            TWFile.WriteLine("In Magazzino=" & IIf(CefDll.AttivazioneRT.InMagazzino = True, "1", "0"))
            TWFile.WriteLine("Matricola=" & GetRealMatricola())

        End Using
        If IO.File.Exists(filename) = True Then
            IO.File.Delete(filename)
        End If
        IO.File.Move(tmpname, filename)
    End Sub


    Public Function ErroreMatricola(ByVal Matricola As String) As Boolean
        Dim sExpression As String
        Dim myRegex As System.Text.RegularExpressions.Regex
        Dim myMatch As System.Text.RegularExpressions.Match

        If Matricola.Length < 10 Or Matricola.Length > 11 Then Return True
        sExpression = "[A-Z0-9]{2}[SMIE][A-Z0-9]{2}[0-9]{6}"
        If Matricola.Length = 10 Then sExpression = "[A-Z0-9]{2}[A-Z0-9]{2}[0-9]{6}"
        myRegex = New System.Text.RegularExpressions.Regex(sExpression)
        myMatch = myRegex.Match(Matricola)
        Return Not myMatch.Success
    End Function

    ''' <summary>
    ''' a(2) and a(3) must be four numeric characters and a(4) a ddMMyy date. a(5) is checked as a
    ''' matricola only for a return whose a(0) is STARTRESO with exactly six elements, and a needs
    ''' at least five elements. If everything passes, it returns True with no dialog. Otherwise
    ''' frmReso is shown prefilled with the valid values; on OK the array elements are rewritten and
    ''' True is returned, and on cancel False is returned.
    ''' </summary>
    Public Function ValidaParametriResoAnnullo(ByRef a() As String, ByVal bannullo As Boolean) As Boolean

        Dim bRet As Boolean = True
        Dim mNum1Error As Boolean = Not (IsNumeric(a(2)) AndAlso a(2).Length = 4)
        Dim mNum2Error As Boolean = Not (IsNumeric(a(3)) AndAlso a(3).Length = 4)
        Dim dData As Date
        ' For example, "310124" parses to 31 January 2024.
        Dim mDataError As Boolean = Not (a(4).Length = 6 AndAlso Date.TryParseExact(a(4), "ddMMyy", New System.Globalization.CultureInfo("en-US") _
                                        , System.Globalization.DateTimeStyles.None, dData))
        Dim mMatricolaErr As Boolean = False

        Dim bCheckMatricola As Boolean = Not bannullo And a(0) = "STARTRESO" And a.Length = 6

        If bCheckMatricola = True Then mMatricolaErr = ErroreMatricola(a(5))
        If mDataError Or mNum2Error Or mNum1Error Or mMatricolaErr Then
            bRet = False
            frmReso.InitForm(bannullo, bCheckMatricola)
            If mNum1Error = False Then frmReso.txtNum1.Text = a(2)
            If mNum2Error = False Then frmReso.txtNum2.Text = a(3)
            If mDataError = False Then frmReso.dtpData.Value = dData
            If mMatricolaErr = False And bCheckMatricola Then frmReso.txtMatricola.Text = a(5)
            MyShowDialog(frmReso)
            If frmReso.bOk = True Then
                ' PadLeft only widens: "12" becomes "0012", while longer input is kept as typed.
                a(2) = frmReso.txtNum1.Text.PadLeft(4, "0")
                a(3) = frmReso.txtNum2.Text.PadLeft(4, "0")
                ' The date is written back in the same ddMMyy form it was parsed from.
                a(4) = frmReso.dtpData.Value.ToString("ddMMyy")
                If bCheckMatricola Then a(5) = frmReso.txtMatricola.Text
                bRet = True
            End If
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Returns True when query 1214 fails or its answer is not exactly one character. Otherwise it
    ''' stores the answer's value in GenerazioneArchitettura and returns False only for "3" or "4".
    ''' The answer "2" stores 2 and returns True.
    ''' </summary>
    Private Function CheckOldPrinter() As Boolean
        Dim iRes As Integer
        Dim Answer As String
        Dim bVal As Boolean

        iRes = CefDll.Write("1214", True)
        If iRes <> 0 Then Return True
        Answer = CefDll.Read()
        If Answer.Length <> 1 Then Return True
        CefDll.GenerazioneArchitettura = CInt(Val(Answer))
        bVal = Answer = "4" Or Answer = "3"

        Return Not bVal
    End Function


	''' <summary>
	''' The main form is hidden while the dialog is modal and shown again only if it was visible
	''' beforehand, so an already hidden main window stays hidden.
	''' </summary>
	Public Sub MyShowDialog(ByVal mFrm As System.Windows.Forms.Form)
        Dim bResetVisible As Boolean = Me.Visible
        If Me.Visible = True Then Me.Hide()
        mFrm.ShowDialog()
        If bResetVisible Then Me.Show()
    End Sub

    ''' <summary>
    ''' Each of the two footer lines prints its logo when a logo index above zero is set, otherwise
    ''' its text.
    ''' </summary>
    Public Sub StampaFooter()
        If Me.bFooterEnable = False Then Exit Sub
        If iFooter1Logo > 0 Then
            StampaLogo(iFooter1Logo)
        Else
            ' PadRight followed by Substring always yields exactly 32 characters: "Grazie" gets 26
            ' trailing spaces, and longer text is cut at 32.
            CefDll.Write("3012132" & CefDll.SetDesCustom(Me.sFooter1Text, True).PadRight(32).Substring(0, 32), True)
        End If
        If iFooter2Logo > 0 Then
            StampaLogo(iFooter2Logo)
        Else
            CefDll.Write("3012132" & CefDll.SetDesCustom(Me.sFooter2Text, True).PadRight(32).Substring(0, 32), True)
        End If
    End Sub
    ''' <summary>
    ''' The fifth character cycles 0 to 3 and the last character rises by one every four logos, so
    ''' logo 6 sends "3017112". Indexes outside 1 to 25 send nothing.
    ''' </summary>
    Private Sub StampaLogo(ByVal iLogo As Integer)
        Select Case iLogo
            Case 1
                CefDll.Write("3017011", True)
            Case 2
                CefDll.Write("3017111", True)
            Case 3
                CefDll.Write("3017211", True)
            Case 4
                CefDll.Write("3017311", True)
            Case 5
                CefDll.Write("3017012", True)
            Case 6
                CefDll.Write("3017112", True)
            Case 7
                CefDll.Write("3017212", True)
            Case 8
                CefDll.Write("3017312", True)
            Case 9
                CefDll.Write("3017013", True)
            Case 10
                CefDll.Write("3017113", True)
            Case 11
                CefDll.Write("3017213", True)
            Case 12
                CefDll.Write("3017313", True)
            Case 13
                CefDll.Write("3017014", True)
            Case 14
                CefDll.Write("3017114", True)
            Case 15
                CefDll.Write("3017214", True)
            Case 16
                CefDll.Write("3017314", True)
            Case 17
                CefDll.Write("3017015", True)
            Case 18
                CefDll.Write("3017115", True)
            Case 19
                CefDll.Write("3017215", True)
            Case 20
                CefDll.Write("3017315", True)
            Case 21
                CefDll.Write("3017016", True)
            Case 22
                CefDll.Write("3017116", True)
            Case 23
                CefDll.Write("3017216", True)
            Case 24
                CefDll.Write("3017316", True)
            Case 25
                CefDll.Write("3017017", True)
        End Select

    End Sub

End Class
