' Starts and runs the main form of a bridge between a DDE service and a fiscal receipt printer. On
' load it reads ValsaTro.ini into shared fields and controls, opens the printer port, checks the
' printer's identity, time and state, and only then starts the DDE server on a background worker.
' Commands placed in Glob.codaComandi by other code are drained by the timer and passed one
' bracket group at a time to ParseCmd. The payment and amount helpers turn split command fields
' into printer values, and OpenSF is the shared step that opens a receipt. Settings edited in the
' form are written back to the INI but only read at the next start.
Imports System.ComponentModel
Imports System.Threading
Imports System.Globalization
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Dichiarazione Oggetti/Variabili"

#End Region

#Region "Inizializzazione Form"
    ''' <summary>
    ''' Order matters here: the INI and debug flags come first so later steps can log, the port is
    ''' opened before any CefDll.Write/Read, and the DDE server starts last so no command reaches an
    ''' unverified or unconnected printer.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Starts minimized; the Resize handler then hides it from the taskbar, so the form lives
        ' in the tray until restored.
        Me.WindowState = FormWindowState.Minimized

      
        ini = New IniFile(My.Application.Info.DirectoryPath & "\ValsaTro.ini")

        NoGUI = ini.GetInteger("ValsaTro", "NoGUI", "0") = 1
        chkNoGUI.Checked = NoGUI

        chkDDEDebug.Checked = ini.GetInteger("ValsaTro", "DDEDebug", "0") = 1
        bDDEDebug = chkDDEDebug.Checked

        chkCEFDLLDebug.Checked = ini.GetInteger("ValsaTro", "CEFDLLDebug", "0") = 1
        CefDll.bCEFDLLDebug = chkCEFDLLDebug.Checked

        ' The log is rotated before the first entry so each run begins with a start-up marker.
        If CefDll.bCEFDLLDebug Then
            CefDll.LogCEFDLLDebugRotate()
            CefDll.LogCEFDLLDebug("---- AVVIO PROGRAMMA " & My.Application.Info.ProductName, "v." & My.Application.Info.Version.ToString(), 0, 0)
        End If

        If bDDEDebug Then
            LogDDEDebugRotate()
            LogDDEDebug("---- AVVIO PROGRAMMA " & My.Application.Info.ProductName & " v." & My.Application.Info.Version.ToString())
        End If

        Dim d As DateTime
        Dim t As Integer
        Dim error_connessione As Integer
        Dim RecvDati As String

        '****** CANCELLO FILE STATO RT IN CARTELLA MAIN
        Dim path As String = My.Application.Info.DirectoryPath & "\RTState.txt"
        ' Any state file left by a previous run is removed at start.
        If System.IO.File.Exists(path) Then
            System.IO.File.Delete(path)
        End If

        '****** Creo cartella corrispettivi se non presente
        If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Corrispettivi") Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Corrispettivi")
        End If

        ' Every setting falls back to the default given here when the key is absent.
        DDEServiceName = ini.GetString("ValsaTro", "DDEServiceName", "Sidcomm95")

        PortType = ini.GetString("ValsaTro", "PortType", "COM")
        PortIP = ini.GetString("ValsaTro", "PortIP", "192.168.0.1")
        PortIP2 = ini.GetString("ValsaTro", "PortIP2", "192.168.0.1")
        PortCOM = ini.GetInteger("ValsaTro", "PortCOM", "1")
        PortCOMRetry = ini.GetInteger("ValsaTro", "PortCOMRetry", 1)

        PagCASH = ini.GetString("ValsaTro", "PagCASH_descrizione", "CONTANTI")
        PagASS = ini.GetString("ValsaTro", "PagASS_descrizione", "ASSEGNI")
        PagTICK = ini.GetString("ValsaTro", "PagTICK_descrizione", "TICKET")
        PagCARD = ini.GetString("ValsaTro", "PagCARD_descrizione", "CARTA DI CREDITO")
        PagBMAT = ini.GetString("ValsaTro", "PagBMAT_descrizione", "BANCOMAT")
        PagCRT = ini.GetString("ValsaTro", "PagCRT_descrizione", "CREDITO")

        iRTPagCASH = ini.GetInteger("ValsaTro", "RTPagCASH", 1)
        iRTPagASS = ini.GetInteger("ValsaTro", "RTPagASS", 2)
        iRTPagTICK = ini.GetInteger("ValsaTro", "RTPagTICK", 5)
        iRTPagCARD = ini.GetInteger("ValsaTro", "RTPagCARD", 3)
        iRTPagBMAT = ini.GetInteger("ValsaTro", "RTPagBMAT", 8)
        iRTPagCRT = ini.GetInteger("ValsaTro", "RTPagCRT", 7)

        bPagCASH_CNR = ini.GetInteger("ValsaTro", "PagCASH_NonRiscosso", "0") = 1
        bPagASS_CNR = ini.GetInteger("ValsaTro", "PagASS_NonRiscosso", "0") = 1
        bPagTICK_CNR = ini.GetInteger("ValsaTro", "PagTICK_NonRiscosso", "0") = 1
        bPagCARD_CNR = ini.GetInteger("ValsaTro", "PagCARD_NonRiscosso", "0") = 1
        bPagBMAT_CNR = ini.GetInteger("ValsaTro", "PagBMAT_NonRiscosso", "0") = 1
        ' Only the credit payment defaults to "not collected"; every other type defaults to off.
        bPagCRT_CNR = ini.GetInteger("ValsaTro", "PagCRT_NonRiscosso", "1") = 1

        dllVer = CefDll.getDllVer()


        Me.Text = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString & " (Cefdll " & dllVer & ")"
        txtnumPortCOM.Value = PortCOM
        nudPortCOMRetry.Value = PortCOMRetry
        txtipPortETH.Text = PortIP
        txtipPortETH2.Text = PortIP2
        txtDDEServiceName.Text = DDEServiceName

        txtPagCASH.Text = PagCASH
        txtPagASS.Text = PagASS
        txtPagTICK.Text = PagTICK
        txtPagCARD.Text = PagCARD
        txtPagBMAT.Text = PagBMAT
        txtPagCRT.Text = PagCRT

        chkCNRPagCASH.Checked = bPagCASH_CNR
        chkCNRPagASS.Checked = bPagASS_CNR
        chkCNRPagTICK.Checked = bPagTICK_CNR
        chkCNRPagCARD.Checked = bPagCARD_CNR
        chkCNRPagBMAT.Checked = bPagBMAT_CNR
        chkCNRPagCRT.Checked = bPagCRT_CNR

        ' The INI integers are used directly as combo indexes, so a saved value must fall within
        ' each combo's item range.
        cbxPagCASH.SelectedIndex = iRTPagCASH
        cbxPagTICK.SelectedIndex = iRTPagTICK
        cbxPagASS.SelectedIndex = iRTPagASS
        cbxPagCARD.SelectedIndex = iRTPagCARD
        cbxPagBMAT.SelectedIndex = iRTPagBMAT
        cbxPagCRT.SelectedIndex = iRTPagCRT

        chkStampaIntestazioneSuNFIS.Checked = ini.GetInteger("ValsaTro", "StampaIntestazioneSuNFIS", "1") = 1
        chkStampaRapportoRepartiInEOD.Checked = ini.GetInteger("ValsaTro", "StampaRapportoRepartiInEOD", "1") = 1
        chkStampaRapportoFinanziarioInEOD.Checked = ini.GetInteger("ValsaTro", "StampaRapportoFinanziarioInEOD", "0") = 1
        chkStampaIntestazioneFattura.Checked = ini.GetInteger("ValsaTro", "StampaIntestazioneFattura", "0") = 1
        chkApricassettoSuOPENSF.Checked = ini.GetInteger("ValsaTro", "ApricassettoSuOPENSF", "0") = 1
        chkStampaFatturaBufferizzata.Checked = ini.GetInteger("ValsaTro", "StampaFatturaBufferizzata", "1") = 1
        chkExportCorrispettivi.Checked = ini.GetInteger("ValsaTro", "ExportCorrispettivi", "0") = 1

        bFooterEnable = ini.GetInteger("ValsaTro", "FooterEnable", 0) = 1
        chkFooterEnable.Checked = bFooterEnable

        iFooter1Logo = ini.GetInteger("ValsaTro", "Footer1Logo", 0)
        nudFooter1Logo.Value = iFooter1Logo

        iFooter2Logo = ini.GetInteger("ValsaTro", "Footer2Logo", 0)
        nudFooter2Logo.Value = iFooter2Logo

        sFooter1Text = ini.GetString("ValsaTro", "Footer1Text", "")
        txtFooter1Text.Text = sFooter1Text

        sFooter2Text = ini.GetString("ValsaTro", "Footer2Text", "")
        txtFooter2Text.Text = sFooter2Text


        ' Exactly one port type is opened; an unknown PortType opens nothing and leaves
        ' error_connessione at 0. ETH2 goes through cItalPrinter and turns off the CefDll library
        ' path.
        If PortType = "COM" Then
            optPortTypeCOM.Checked = True
            error_connessione = CefDll.OpenCom(PortCOM, PortCOMRetry)
        ElseIf PortType = "ETH" Then
            optPortTypeETH.Checked = True
            error_connessione = CefDll.OpenEth(PortIP)
        ElseIf PortType = "ETH2" Then
            optPortTypeETH2.Checked = True
            error_connessione = cItalPrinter.OpenEth(PortIP2)
            CefDll.bUtilizzaDLL = False
        End If

        ' On a failed connection the tools stay disabled and the load stops here, so the printer
        ' checks and the DDE server are never started in this run.
        If error_connessione <> 0 Then
            btnTools.Enabled = False
            btnToolsRT.Enabled = False
            lblNotConnected.Visible = True
            Exit Sub
        End If

        'VERIFICO CHE STAMPANTE DI SCONTRINI E' COLLEGATA
        CefDll.Write("1008", True)
        ' An 11-character reply is rearranged: for "ABCDEFGHIJK", Substring(3,2)="DE",
        ' Substring(0,2)="AB", Substring(5)="FGHIJK", giving "DEABFGHIJK" (10 characters, the
        ' third original character dropped).
        MF = CefDll.Read()
        If Len(MF) = 11 Then
            MF = MF.Substring(3, 2) + MF.Substring(0, 2) + MF.Substring(5)
        End If

        ' An empty reply means the printer was not identified; the form closes instead of running
        ' without a printer.
        If MF = "" Then
            MyMsgBox("Stampante non identificata correttamente." & vbNewLine & "Il programma verrà chiuso.", MsgBoxStyle.Critical, Nothing)
            Me.Close()
            Exit Sub
        End If

        ' The registration check is skipped when characters 3-4 of MF are "1B" or MF starts with
        ' "TEST"; every other printer must match the code stored in the INI.
        If (Not (MF.Substring(2, 2) = "1B")) And (Not (MF.Substring(0, 4) = "TEST")) Then

            Dim RegistrationCode As String = ini.GetString("ValsaTro", "RegistrationCode", "")
            Dim sCheck As String = Space(10) & Chr(0)
            Dim sCode As String = "M" & MF.Substring(2) & "E" & Chr(0)
            Dim c As Integer
            Dim x As Integer
            Dim y As String

            ' Builds a 10-digit check from right to left: each digit is the current code character
            ' XORed with the sum of a fixed key character, the next code character and the digit
            ' just produced, taken mod 10. The first pass reads the trailing Chr(0) of sCheck, so
            ' sCode must have at least 11 characters, which needs MF to be at least 10 long.
            For x = 9 To 0 Step -1
                c = AscW(sCode.Chars(x))
                y = ((c Xor (AscW("CALVEDOR".Chars(x)) + AscW(sCode.Chars(x + 1)) + AscW(sCheck.Chars(x + 1)))) Mod 10).ToString
                ' Rebuilds sCheck as x spaces, the new digit and the digits already found, so
                ' after every pass it holds 10 characters and the next pass finds the previous
                ' digit at index x.
                sCheck = Space(x) & y & sCheck.Substring(0, 10).Trim
            Next


            If Not (RegistrationCode = sCheck) Then
                MyMsgBox("Stampante non identificata correttamente." & vbNewLine & "Il programma verrà chiuso.", MsgBoxStyle.Critical, Nothing)
                Me.Close()
                Exit Sub
            End If

        End If

        ' Reads the RT state before the RT checks below rely on CefDll.AttivazioneRT.
        RT_LeggiStato()

        If chkCEFDLLDebug.Checked Then
            ' With DLL debugging on, this extra exchange is only for the log; its reply is
            ' overwritten by the date read below.
            CefDll.Write("1013", True)
            RecvDati = CefDll.Read
        End If

        If CefDll.AttivazioneRT.RT Then
            If CefDll.AttivazioneRT.InMagazzino Then
                MyMsgBox("Attività temporaneamente sospesa." & vbNewLine _
                         & "Eseguire una chiusura per riattivare il registratore", MsgBoxStyle.Critical, Nothing)
            End If
            VerificaChiusureRT(False)
        End If

        CefDll.Write("1001", True)
        RecvDati = CefDll.Read()

        ' The reply starts with DDMMYYhhmm; "2503241430" becomes "2024-03-25 14:30". The century
        ' is always taken as 20.
        d = CDate("20" & (RecvDati.Substring(4, 2) & "-" & RecvDati.Substring(2, 2) & "-" & RecvDati.Substring(0, 2) & " " _
            & RecvDati.Substring(6, 2) & ":" & RecvDati.Substring(8, 2)))

        ' The absolute difference means a printer clock ahead of or behind the PC is treated the
        ' same way.
        t = Math.Abs(DateDiff(DateInterval.Minute, d, Date.Now))

        ' Over 1440 minutes (24 hours) gives an error, over 50 minutes a warning; neither stops
        ' the program.
        If t > 24 * 60 Then
            MyMsgBox("Errore: l'orario della stampante degli scontrini fiscali" & vbNewLine _
                     & "differisce dall'orario del computer di oltre 24 ore.", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, Nothing)
        ElseIf t > 50 Then
            MyMsgBox("Attenzione: l'orario della stampante degli scontrini fiscali" & vbNewLine _
                     & "differisce dall'orario del computer di oltre 50 minuti.", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal, Nothing)
        End If

        ' --- avvio il server DDE
        BackgroundWorkerDDE.RunWorkerAsync()

    End Sub

#End Region

#Region "MenuTray Icon"
    Private Sub mnuChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChiudi.Click
        Me.Close()
    End Sub

    Private Sub mnuProprietà_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProprietà.Click
        ' Shows the form again, reversing what the Resize handler does on minimize.
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Minimizing, including the start-up minimize in Load, removes the form from the taskbar
        ' so only the tray icon remains.
        If (Me.WindowState = FormWindowState.Minimized) Then
            Me.ShowInTaskbar = False
        End If
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        ' Restores the window state
        mnuProprietà_Click(sender, e)
    End Sub

#End Region

#Region "BackgroundWorker"

    Private Sub BackgroundWorkerDDE_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerDDE.DoWork

        ' The endless sleep loop keeps the Using block open, so the DDE server stays registered
        ' and is not disposed for the life of the process.
        Using srv As New ItalDDEServer(DDEServiceName)

            srv.Register()

            While True
                Thread.Sleep(10000)
            End While

        End Using

    End Sub

#End Region

#Region "Modifica configurazione"

    Private Sub btnModificaConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificaConfig.Click
        ' The button toggles: when the groups are already enabled this click saves and locks them,
        ' otherwise it only unlocks them for editing.
        If GroupBox1.Enabled Then
            btnModificaConfig.Text = "Modifica configurazione"

            ini.WriteString("ValsaTro", "DDEServiceName", txtDDEServiceName.Text)

            If optPortTypeCOM.Checked Then
                ini.WriteString("ValsaTro", "PortType", "COM")
            ElseIf optPortTypeETH.Checked Then
                ini.WriteString("ValsaTro", "PortType", "ETH")
            Else
                ini.WriteString("ValsaTro", "PortType", "ETH2")
            End If

            ini.WriteString("ValsaTro", "PortIP", txtipPortETH.Text)
            ini.WriteString("ValsaTro", "PortIP2", txtipPortETH2.Text)
            ' Numeric controls are saved as text; Load reads them back with GetInteger.
            ini.WriteString("ValsaTro", "PortCOM", txtnumPortCOM.Value.ToString)
            ini.WriteString("ValsaTro", "PortCOMRetry", nudPortCOMRetry.Value.ToString)

            ini.WriteString("ValsaTro", "StampaIntestazioneSuNFIS", IIf(chkStampaIntestazioneSuNFIS.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "StampaRapportoRepartiInEOD", IIf(chkStampaRapportoRepartiInEOD.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "StampaRapportoFinanziarioInEOD", IIf(chkStampaRapportoFinanziarioInEOD.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "StampaIntestazioneFattura", IIf(chkStampaIntestazioneFattura.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "ApricassettoSuOPENSF", IIf(chkApricassettoSuOPENSF.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "ExportCorrispettivi", IIf(chkExportCorrispettivi.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "StampaFatturaBufferizzata", IIf(chkStampaFatturaBufferizzata.Checked, "1", "0").ToString)

            ini.WriteString("ValsaTro", "NoGUI", IIf(chkNoGUI.Checked, "1", "0").ToString)

            ini.WriteString("ValsaTro", "PagCASH_Descrizione", txtPagCASH.Text)
            ini.WriteString("ValsaTro", "PagASS_Descrizione", txtPagASS.Text)
            ini.WriteString("ValsaTro", "PagTICK_Descrizione", txtPagTICK.Text)
            ini.WriteString("ValsaTro", "PagCARD_Descrizione", txtPagCARD.Text)
            ini.WriteString("ValsaTro", "PagBMAT_Descrizione", txtPagBMAT.Text)
            ini.WriteString("ValsaTro", "PagCRT_Descrizione", txtPagCRT.Text)

            ' The selected combo index is stored, which Load then uses as the RT payment code.
            ini.WriteString("ValsaTro", "RTPagCASH", cbxPagCASH.SelectedIndex.ToString)
            ini.WriteString("ValsaTro", "RTPagTICK", cbxPagTICK.SelectedIndex.ToString)
            ini.WriteString("ValsaTro", "RTPagASS", cbxPagASS.SelectedIndex.ToString)
            ini.WriteString("ValsaTro", "RTPagCARD", cbxPagCARD.SelectedIndex.ToString)
            ini.WriteString("ValsaTro", "RTPagBMAT", cbxPagBMAT.SelectedIndex.ToString)
            ini.WriteString("ValsaTro", "RTPagCRT", cbxPagCRT.SelectedIndex.ToString)

            ini.WriteString("ValsaTro", "PagCASH_NonRiscosso", IIf(chkCNRPagCASH.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "PagASS_NonRiscosso", IIf(chkCNRPagASS.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "PagTICK_NonRiscosso", IIf(chkCNRPagTICK.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "PagCARD_NonRiscosso", IIf(chkCNRPagCARD.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "PagBMAT_NonRiscosso", IIf(chkCNRPagBMAT.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "PagCRT_NonRiscosso", IIf(chkCNRPagCRT.Checked, "1", "0").ToString)

            ini.WriteString("ValsaTro", "DDEDebug", IIf(chkDDEDebug.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "CEFDLLDebug", IIf(chkCEFDLLDebug.Checked, "1", "0").ToString)

            ini.WriteString("ValsaTro", "FooterEnable", IIf(chkFooterEnable.Checked, "1", "0").ToString)
            ini.WriteString("ValsaTro", "Footer1Logo", nudFooter1Logo.Value.ToString)
            ini.WriteString("ValsaTro", "Footer1Text", txtFooter1Text.Text)
            ini.WriteString("ValsaTro", "Footer2Logo", nudFooter2Logo.Value.ToString)
            ini.WriteString("ValsaTro", "Footer2Text", txtFooter2Text.Text)


            ' Nothing already loaded is changed; the new values take effect only when Load runs
            ' again.
            MsgBox("La nuova configurazione è stata salvata." & vbNewLine & _
                   "Diventerà attiva dal prossimo avvio del programma.", MsgBoxStyle.Information)

            lblNeedRestart.Visible = True
        Else
            btnModificaConfig.Text = "Salva modifiche"
        End If
        ' Flipping all six groups together keeps them in step with the button text set above.
        GroupBox1.Enabled = Not GroupBox1.Enabled
        GroupBox2.Enabled = Not GroupBox2.Enabled
        GroupBox3.Enabled = Not GroupBox3.Enabled
        GroupBox4.Enabled = Not GroupBox4.Enabled
        GroupBox5.Enabled = Not GroupBox5.Enabled
        GroupBox6.Enabled = Not GroupBox6.Enabled


    End Sub

#End Region

#Region "Test Connessione, Pannello Info"
    Private Sub btnTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTools.Click
        MyShowDialog(frmCEFTools)
    End Sub

#End Region

#Region "Timer"

    Private Sub TimerProcessaComandi_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerProcessaComandi.Tick
        Dim sCmd As String
        Dim iStart As Integer

        ' The timer is stopped while the queue drains so a long ParseCmd or an open message box
        ' cannot trigger a second, overlapping tick.
        TimerProcessaComandi.Enabled = False

        Do While Glob.codaComandi.Count() > 0
            sCmd = Glob.codaComandi.Dequeue
            If bDDEDebug Then
                LogDDEDebug(sCmd)
            End If

            ' Each text between "[" and the next "]" is one command: "[A][B]" calls ParseCmd("A")
            ' and then ParseCmd("B"). Text outside brackets is ignored.
            For i As Integer = 1 To Len(sCmd)
                If Mid(sCmd, i, 1) = "[" Then
                    iStart = i
                ElseIf Mid(sCmd, i, 1) = "]" Then
                    If (iStart > 0) And (iStart < i) Then
                        ' A failing command is reported and skipped; the remaining commands in the
                        ' same string are still processed.
                        Try
                            ParseCmd(Mid(sCmd, iStart + 1, i - iStart - 1))
                        Catch ex As Exception
                            MyMsgBox("ERRORE durante elaborazione del comando" & vbNewLine & Mid(sCmd, iStart + 1, i - iStart - 1) & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, Nothing)
                        End Try
                    End If
                    iStart = i + 1
                End If
            Next
        Loop

        ' Restarted even after errors, because each exception is caught inside the loop.
        TimerProcessaComandi.Enabled = True
    End Sub

#End Region

#Region "Check pagamento/importo RT"
    Private Function CheckPagamentoRT(ByVal a() As String) As Integer
        ' With three or more fields the third field is the explicit RT payment code; with fewer,
        ' the code comes from the payment type in the first field. ["CARD","10.50"] gives
        ' iRTPagCARD (3 by default), and ["CASH","5","4"] gives 4.
        If (UBound(a) > 1) Then
            ' Val reads only a leading number, so "4x" gives 4.
            Return Val(a(2))  'ritorna 0 se non è un numero
        ElseIf UBound(a) >= 0 Then
            Return GetPagamentoRTdefault(a(0))
        End If
        ' Reached only for an empty array (UBound is -1).
        Return 0
    End Function

    Private Function GetPagamentoRTdefault(ByVal Tipo As String) As Integer
        Select Case Tipo
            Case "CASH"
                Return iRTPagCASH
            Case "TICK"
                Return iRTPagTICK
            Case "ASS"
                Return iRTPagASS
            Case "CARD"
                Return iRTPagCARD
            Case "BMAT"
                Return iRTPagBMAT
            Case "CRT"
                Return iRTPagCRT
        End Select
        ' Unknown payment types, matched case-sensitively, give 0.
        Return 0
    End Function

    Private Function CheckImportoRT(ByVal a() As String) As Double
        ' -999 marks "no usable amount" when the second field is missing or not numeric.
        Dim d As Double = -999
        If (UBound(a) >= 1) Then
            If IsNumeric(a(1)) Then
                ' Parsed with en-US so "." is the decimal separator whatever the PC's regional
                ' settings: "12.50" gives 12.5.
                d = Double.Parse(a(1), New CultureInfo("en-US"))
            End If

        End If
        Return d
    End Function

#End Region

#Region "Apri scontrino"

    Private Sub OpenSF()
        ' A new receipt clears the return lists and total left from the previous one, but only on
        ' RT printers.
        If CefDll.AttivazioneRT.RT Then
            lReso.Clear()
            lResoCmd.Clear()
            iTotReso = 0
        End If

        If chkApricassettoSuOPENSF.Checked Then
            ' The drawer command is sent before the receipt is opened, and only when the option is
            ' checked.
            CefDll.Write("70081", True)
        End If

        CefDll.Write("30161", True)
        CefDll.Write("3002101 ", True)
    End Sub

#End Region

End Class
