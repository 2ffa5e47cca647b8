' Drives a fiscal cash-register printer through CefDll by writing short command strings and
' reading back fixed-position replies. It covers item and payment lines on receipts, RT status and
' pending-close checks, and RT service start. PrintPLU and PrintPagam share state. For returns on
' an RT printer, PrintPLU queues a lookup command and an item command in lReso/lResoCmd and adds
' to iTotReso. PrintPagam subtracts that total from the payment reply and replays the queue when
' the receipt closes. RT_LeggiStato fills CefDll.AttivazioneRT and refreshes the form. The logging
' helpers append timestamped lines next to the executable. MyMsgBox variants log instead of
' showing a dialog under NoGUI.
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports NDde.Server
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends a payment line and, when the printer's reply marks the receipt as finished, closes it
    ''' and replays queued returns. An Importo of -999 means the amount is taken from the 1003
    ''' status reply. If offset 46 is "+", the 9-digit cents field at 47 is used, falling back to
    ''' the field at 37 when that is zero; "000001250" gives 12.50. Otherwise Importo is left
    ''' unchanged.
    ''' </summary>
    Private Sub PrintPagam(ByVal Descrizione As String, ByVal Importo As Double, ByVal bNonRiscosso As Boolean, Optional ByVal CodPagamentoRT As Integer = 0)
        Dim sTemp As String
        If Importo = -999 Then
            CefDll.Write("1003", True)
            Dim sStatoPag As String = CefDll.Read
            If sStatoPag <> "" Then
                If sStatoPag.Substring(46, 1) = "+" Then
                    Importo = Val(sStatoPag.Substring(47, 9)) / 100
                    If Importo = 0 Then Importo = Val(sStatoPag.Substring(37, 9)) / 100
                End If
            End If
        End If
        ' In the non-RT form, uncollected amounts send 3003 first and use command 3005; every
        ' other non-RT payment uses 3004.
        If bNonRiscosso And CodPagamentoRT = 0 Then
            CefDll.Write("3003", True)
            sTemp = "3005"
        Else
            sTemp = "3004"
        End If
        ' Non-RT layout: the command, then "22", then the description cut or padded to exactly 22
        ' characters, then the amount in cents as 9 digits (12.5 becomes 000001250).
        If CodPagamentoRT = 0 Then
            CefDll.Write(sTemp & "22" & CefDll.SetDesCustom(Descrizione, True).PadRight(22).Substring(0, 22) & Format(Importo * 100, "000000000"), True)
        Else
            ' 3003 goes out only before the first RT payment of a receipt; bFirstPagamentoRT
            ' returns to True only when the receipt closes below. The 2-digit payment code and the
            ' cents follow 3007 and "0000".
            If bFirstPagamentoRT Then CefDll.Write("3003", True)
            bFirstPagamentoRT = False
            CefDll.Write("3007" & CodPagamentoRT.ToString.PadLeft(2, "0") & "0000" & (Importo * 100).ToString.PadLeft(9, "0"), True)
        End If
        Dim sEsito As String = CefDll.Read
        Dim T As Integer
        ' With returns queued, the number after a leading "+" is reduced by their total. If the
        ' result is below zero, the reply is flipped to "-" so the close path runs. For example,
        ' "+000500" with iTotReso 800 gives T = -300, so the reply becomes "-000500".
        If iTotReso > 0 And sEsito <> "" Then
            If sEsito.Substring(0, 1) = "+" Then
                If IsNumeric(sEsito.Substring(1)) Then
                    T = CInt(sEsito.Substring(1))
                    T = T - iTotReso
                    If T < 0 Then sEsito = sEsito.Replace("+", "-")
                End If
            End If
        End If
        If sEsito <> "" Then
            ' A leading "-" ends the receipt: 3011, the footer, then 3013. The return total and
            ' the first-payment flag are reset before the queued returns are replayed.
            If sEsito.Substring(0, 1) = "-" Then
                CefDll.Write("3011", True)
                StampaFooter()
                CefDll.Write("3013", True)
                iTotReso = 0
                bFirstPagamentoRT = True
                If lReso.Count > 0 Then
                    ' Each queued lookup runs through frmWaitMessage. The lResoCmd entry at the
                    ' same index is sent, with its own 3011/3013, only when the result is not "0",
                    ' "2" or "Errore". Any result other than "1" first sends 71010. An exception
                    ' is logged and the loop moves on.
                    For i As Integer = 0 To lReso.Count - 1
                        Try
                            frmWaitMessage.cmd = lReso(i)
                            MyShowDialog(frmWaitMessage)
                            If frmWaitMessage.sEsito <> "Errore" Then
                                If frmWaitMessage.sEsito <> "1" Then CefDll.Write("71010", True)
                                Select Case frmWaitMessage.sEsito
                                    Case "0"
                                        MyMsgBox("Il Documento richiesto non è stato trovato") : Continue For
                                    Case "2"
                                        MyMsgBox("Reso non consentito su questo documento") : Continue For
                                    Case Else
                                        CefDll.Write(lResoCmd(i), True)
                                        CefDll.Write("3011", True)
                                        CefDll.Write("3013", True)
                                End Select
                            Else
                                MyMsgBox("Reso non consentito su questo documento  ") : Continue For
                            End If
                        Catch ex As Exception
                            LogErr("DdeCmd: " & frmWaitMessage.cmd & vbTab & "Err: " & ex.Message)
                        End Try
                    Next
                    ' Both lists are cleared together, so their indexes stay paired for the next
                    ' receipt.
                    lReso.Clear()
                    lResoCmd.Clear()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends one item line. With iva = -1 it uses the department-based 3101x commands; with a VAT
    ''' code it uses 3301 with a length-prefixed description. Non-positive quantities are returns:
    ''' on an RT printer they are queued for PrintPagam, otherwise they are printed at once with
    ''' 31019.
    ''' </summary>
    Private Sub PrintPLU(ByVal descrizione As String, ByVal prezzo_uni As Double, ByVal reparto As Integer, ByVal qta As Double, Optional ByVal iva As Integer = -1)
        Dim prezzo As Integer
        Dim sQta As String = ""
        iLastDpt = reparto
        iLastIva = iva

        ' The line total is rounded to 2 decimals away from zero, then multiplied by 100 and
        ' stored as an Integer; for example, 1.25 × 3 = 3.75 gives 375.
        prezzo = Math.Round(prezzo_uni * qta, 2, MidpointRounding.AwayFromZero) * 100

        ' (qta*1000) Mod 1000 is zero only for whole quantities. So 2 gives "2 X 1.50" and 1.5
        ' gives "1.500 X 1.50", with separators from the current culture.
        If qta <> 1 Then
            If qta * 1000 Mod 1000 = 0 Then
                sQta = qta.ToString & " X " & prezzo_uni.ToString("0.00")
            Else
                sQta = qta.ToString("0.000") & " X " & prezzo_uni.ToString("0.00")
            End If
        End If
        If iva = -1 Then
            If qta > 0 Then
                CefDll.Write("31011" & iLastDpt.ToString("00") & "22" & descrizione.PadRight(22).Substring(0, 22) & prezzo.ToString("000000000"), True)
            Else
                ' frmReso collects the original document's two numbers, date and serial. On
                ' confirmation, the 7101R lookup and the item command with the positive price are
                ' queued, and the absolute amount is added to iTotReso. A cancelled dialog queues
                ' nothing.
                If CefDll.AttivazioneRT.RT Then
                    frmReso.Text = "Gestione reso " & descrizione
                    frmReso.InitForm(False, False)
                    MyShowDialog(frmReso)
                    If frmReso.bOk Then
                        Dim sNum1 As String, sNum2 As String, sData As String, sMat As String
                        sNum1 = frmReso.txtNum1.Text.PadLeft(4, "0")
                        sNum2 = frmReso.txtNum2.Text.PadLeft(4, "0")
                        sData = frmReso.dtpData.Value.ToString("ddMMyy")
                        sMat = frmReso.txtMatricola.Text.ToUpper
                        lReso.Add("7101R" & sNum1 & sNum2 & sData & "011" & sMat)
                        lResoCmd.Add("31011" & iLastDpt.ToString("00") & "22" & descrizione.PadRight(22).Substring(0, 22) & Math.Abs(prezzo).ToString("000000000"))
                        iTotReso += Math.Abs(prezzo)
                    End If
                Else
                    CefDll.Write("31019" & iLastDpt.ToString("00") & "22" & descrizione.PadRight(22).Substring(0, 22) & Math.Abs(prezzo).ToString("000000000"), True)
                End If
            End If
            ' In this branch the quantity line follows the item line, and it is sent even when the
            ' return was only queued.
            If qta <> 1 Then CefDll.Write("3002122  " & sQta.PadRight(20).Substring(0, 20), True)
        Else
            ' With a VAT code the quantity line comes first. The department here has 3 digits, and
            ' the full description follows its 2-digit length instead of being padded to 22.
            prezzo_uni = Math.Round(prezzo_uni, 2)
            If qta <> 1 Then
                CefDll.Write("3002122  " & sQta.PadRight(20).Substring(0, 20), True)
                ' A non-unit quantity sends the line total in cents; qta = 1 sends the rounded
                ' unit price in cents.
                CefDll.Write("33011000001000" & iLastDpt.ToString("000") & descrizione.Length.ToString.PadLeft(2, "0") & descrizione & prezzo.ToString.PadLeft(9, "0") & iva.ToString.PadLeft(2, "0"), True)
            Else
                CefDll.Write("33011000001000" & iLastDpt.ToString("000") & descrizione.Length.ToString.PadLeft(2, "0") & descrizione & (prezzo_uni * 100).ToString.PadLeft(9, "0") & iva.ToString.PadLeft(2, "0"), True)
            End If
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://www.vendor.example")
    End Sub
    ''' <summary>
    ''' When DDE_DEBUG.TXT exceeds 10,000,000 bytes, renames it to DDE_DEBUG.old, replacing any
    ''' earlier .old file. The path is computed once and kept in a Static local.
    ''' </summary>
    Public Shared Sub LogDDEDebugRotate()
        Static s As String
        If s = "" Then s = My.Application.Info.DirectoryPath + "\DDE_DEBUG.TXT"
        If File.Exists(s) Then
            Dim fi As New FileInfo(s)
            If fi.Length > 10000000 Then
                Dim sOld As String = Path.ChangeExtension(s, ".old")
                If File.Exists(sOld) Then File.Delete(sOld)
                fi.MoveTo(sOld)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Appends one timestamped, tab-separated line to DDE_DEBUG.TXT and echoes it to the console.
    ''' The Static lock serializes callers of this method. The file is opened and closed on each
    ''' call, so the line is flushed when the call returns.
    ''' </summary>
    Public Sub LogDDEDebug(ByVal sData As String)
        Static s As String
        Static obj As New Object
        SyncLock (obj)
            If s = "" Then s = My.Application.Info.DirectoryPath + "\DDE_DEBUG.TXT"
            Dim sTempData As String = Now.ToString("yyyy-MM-dd HH\:mm\:ss") & vbTab & sData
            Using sw As New StreamWriter(s, True)
                sw.WriteLine(sTempData)
            End Using
            Console.WriteLine(sTempData)
        End SyncLock
    End Sub
    ''' <summary>
    ''' Same pattern as LogDDEDebug, writing to LOGERR.TXT under its own lock.
    ''' </summary>
    Public Sub LogErr(ByVal sData As String)
        Static s As String
        Static obj As New Object
        SyncLock (obj)
            If s = "" Then s = My.Application.Info.DirectoryPath + "\LOGERR.TXT"
            Dim sTempData As String = Now.ToString("yyyy-MM-dd HH\:mm\:ss") & vbTab & sData
            Using sw As New StreamWriter(s, True)
                sw.WriteLine(sTempData)
            End Using
            Console.WriteLine(sTempData)
        End SyncLock
    End Sub
    ''' <summary>
    ''' Same pattern, writing to LOG_NOGUI.TXT; the MyMsgBox variants send their prompts here under
    ''' NoGUI.
    ''' </summary>
    Public Sub LogNoGUI(ByVal sData As String)
        Static s As String
        Static obj As New Object
        SyncLock (obj)
            If s = "" Then s = My.Application.Info.DirectoryPath + "\LOG_NOGUI.TXT"
            Dim sTempData As String = Now.ToString("yyyy-MM-dd HH\:mm\:ss") & vbTab & sData
            Using sw As New StreamWriter(s, True)
                sw.WriteLine(sTempData)
            End Using
            Console.WriteLine(sTempData)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Shows a message box; under NoGUI it logs the prompt on one line and answers on the user's
    ''' behalf.
    ''' </summary>
    Public Function MyMsgBox(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = 0, Optional ByVal Title As Object = Nothing) As MsgBoxResult
        If Title Is Nothing Then Title = My.Application.Info.Title
        If NoGUI Then
            LogNoGUI(Prompt.ToString().Replace(vbCrLf, " "))
            ' The low three bits of Buttons name the set of buttons.
            If (Buttons And 7) = MsgBoxStyle.YesNo Or (Buttons And 7) = MsgBoxStyle.YesNoCancel Then Return MsgBoxResult.Yes
            ' The mask drops icon and default-button bits. For example, YesNo Or Exclamation is
            ' 52, and 52 And 7 = 4, so Yes is returned above. OK-only and OkCancel fall through to
            ' Ok.
            If (Buttons And 7) = MsgBoxStyle.AbortRetryIgnore Or (Buttons And 7) = MsgBoxStyle.RetryCancel Then Return MsgBoxResult.Retry
            Return MsgBoxResult.Ok
        Else
            Return MsgBox(Prompt, MsgBoxStyle.DefaultButton1 Or &H40000 Or Buttons, Title)
        End If
    End Function
    ''' <summary>
    ''' Like MyMsgBox, but under NoGUI it waits one second and returns Ok whatever Buttons asks for.
    ''' VerificaChiusureRT tests this answer against Yes, so under NoGUI it does not start the send.
    ''' </summary>
    Public Function MyMsgBox2(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = 0, Optional ByVal Title As Object = Nothing) As MsgBoxResult
        If Title Is Nothing Then Title = My.Application.Info.Title
        If NoGUI Then
            LogNoGUI(Prompt.ToString().Replace(vbCrLf, " "))
            Thread.Sleep(1000)
            Return MsgBoxResult.Ok
        Else
            Return MsgBox(Prompt, MsgBoxStyle.DefaultButton1 Or &H40000 Or Buttons, Title)
        End If
    End Function
    ''' <summary>
    ''' Like MyMsgBox2, but under NoGUI the answer is Retry.
    ''' </summary>
    Public Function MyMsgBox3(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = 0, Optional ByVal Title As Object = Nothing) As MsgBoxResult
        If Title Is Nothing Then Title = My.Application.Info.Title
        If NoGUI Then
            LogNoGUI(Prompt.ToString().Replace(vbCrLf, " "))
            Thread.Sleep(1000)
            Return MsgBoxResult.Retry
        Else
            Return MsgBox(Prompt, MsgBoxStyle.DefaultButton1 Or &H40000 Or Buttons, Title)
        End If
    End Function
    ''' <summary>
    ''' Prefers the RT serial read by RT_LeggiStato and falls back to MF while none is known.
    ''' </summary>
    Public Function GetRealMatricola() As String
        If CefDll.AttivazioneRT.MatricolaRT <> "" Then
            Return CefDll.AttivazioneRT.MatricolaRT
        End If
        Return MF
    End Function
    ''' <summary>
    ''' The tools button, the payment-type label and the combos show once an RT serial is known; the
    ''' CNR checkboxes show only while RT is not active.
    ''' </summary>
    Public Sub AggiornaControlliRT()
        btnToolsRT.Visible = Not (CefDll.AttivazioneRT.MatricolaRT = "")
        chkCNRPagASS.Visible = Not CefDll.AttivazioneRT.RT
        chkCNRPagBMAT.Visible = Not CefDll.AttivazioneRT.RT
        chkCNRPagCARD.Visible = Not CefDll.AttivazioneRT.RT
        chkCNRPagCASH.Visible = Not CefDll.AttivazioneRT.RT
        chkCNRPagCRT.Visible = Not CefDll.AttivazioneRT.RT
        chkCNRPagTICK.Visible = Not CefDll.AttivazioneRT.RT
        Dim bVisibile As Boolean = Not (CefDll.AttivazioneRT.MatricolaRT = "")
        lblTipoPagamento.Visible = bVisibile
        cbxPagCASH.Visible = bVisibile
        cbxPagTICK.Visible = bVisibile
        cbxPagASS.Visible = bVisibile
        cbxPagCARD.Visible = bVisibile
        cbxPagBMAT.Visible = bVisibile
        cbxPagCRT.Visible = bVisibile
    End Sub
    Private Sub btnToolsRT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolsRT.Click
        If Not CefDll.AttivazioneRT.OldPrinterRT Then
            MyShowDialog(frmCEFToolsRT)
        Else
            MyMsgBox("Non consentito su questo modello di cassa")
        End If
    End Sub

    ''' <summary>
    ''' Reads state with 1511. The reply carries the serial at offsets 1–11, four state flags at
    ''' 22–25, the activation date as ddMMyy at 26–31, and another flag at 1-based position 35.
    ''' Returns the Write result (0 on success); exceptions are logged and swallowed.
    ''' </summary>
    Public Function RT_LeggiStato() As Integer
        Dim I As Integer
        Dim sResp As String
        Try
            I = CefDll.Write("1511", False)
            If I = 0 Then
                sResp = CefDll.Read
                If sResp.Length >= 33 Then
                    CefDll.AttivazioneRT.MatricolaRT = sResp.Substring(1, 11)
                    ' Mid returns "" past the end of the string, so a 33- or 34-character reply
                    ' matches neither branch instead of throwing.
                    If sResp.Substring(22, 4) = "1110" And Mid(sResp, 35, 1) = "0" Then
                        ' The year is "20" plus two digits, parsed with an exact format and a
                        ' fixed culture so regional settings do not change it.
                        Dim s As String = sResp.Substring(26, 2) & "-" & sResp.Substring(28, 2) & "-20" & sResp.Substring(30, 2) & " 00:00"
                        CefDll.AttivazioneRT.DataAttivazioneRT = Date.ParseExact(s, "dd-MM-yyyy HH:mm", New System.Globalization.CultureInfo("en-US"))
                        VerificaDataRT(False)

                    ElseIf sResp.Substring(22, 4) = "1110" And Mid(sResp, 35, 1) = "1" Then
                        ' AttivaRT prints the service-start notice and returns a fresh 1511 reply,
                        ' or "" if that Write fails.
                        sResp = AttivaRT()
                        TimerCambioStatoRT.Enabled = False
                    End If
                    ' RT is true only when all four flags are "1".
                    ' A failed reread after service start leaves the flags as they were.
                    If sResp.Length >= 33 Then
                        CefDll.AttivazioneRT.RT = (sResp.Substring(22, 4) = "1111")
                        CefDll.AttivazioneRT.generateChiavi = (sResp.Substring(22, 1) = "1")
                        CefDll.AttivazioneRT.Censita = (sResp.Substring(23, 1) = "1")
                        CefDll.AttivazioneRT.Attivazione = (sResp.Substring(24, 1) = "1")
                        CefDll.AttivazioneRT.InService = (sResp.Substring(25, 1) = "1")
                    End If
                    ' RT_VerificaMagazzino returns -1 only for the out-of-service warehouse reply.
                    CefDll.AttivazioneRT.InMagazzino = (RT_VerificaMagazzino() = -1)
                    ' AndAlso queries CheckOldPrinter only when RT is active.
                    CefDll.AttivazioneRT.OldPrinterRT = (CefDll.AttivazioneRT.RT AndAlso CheckOldPrinter())
                    WriteRtState()
                    AggiornaControlliRT()

                End If
            End If
        Catch ex As Exception
            LogErr(ex.Message)
        End Try
        Return I
    End Function
    ''' <summary>
    ''' Returns the raw 1001 reply, or "" when the Write fails.
    ''' </summary>
    Private Function MF_LeggiDataOra() As String
        Dim I As Integer
        Dim sResp As String
        I = CefDll.Write("1001", True)
        If I = 0 Then
            sResp = CefDll.Read
            Return sResp
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Reads the printer clock from the first 10 reply characters as ddMMyyHHmm. With SoloCheck it
    ''' returns whether the clock is past the activation date. Otherwise it enables
    ''' TimerCambioStatoRT when the activation date is less than 3 days ahead or already past (2
    ''' days gives on, 5 gives off) and returns False. A short reply makes Substring throw, and
    ''' RT_LeggiStato catches that.
    ''' </summary>
    Private Function VerificaDataRT(ByVal SoloCheck As Boolean) As Boolean
        Dim bRet As Boolean = False
        Dim sResp As String
        Dim dResp As Date
        sResp = MF_LeggiDataOra()
        sResp = sResp.Substring(0, 2) & "-" & sResp.Substring(2, 2) & "-20" & sResp.Substring(4, 2) & " " & sResp.Substring(6, 2) & ":" & sResp.Substring(8, 2)
        dResp = Date.ParseExact(sResp, "dd-MM-yyyy HH:mm", New System.Globalization.CultureInfo("en-US"))
        If SoloCheck Then
            bRet = Date.Compare(dResp, CefDll.AttivazioneRT.DataAttivazioneRT) > 0
        Else
            TimerCambioStatoRT.Enabled = (DateDiff(DateInterval.Day, dResp, CefDll.AttivazioneRT.DataAttivazioneRT) < 3)
        End If
        Return bRet
    End Function
    ''' <summary>
    ''' Prints the service-start banner as a non-fiscal block, then rereads status with 1511 so the
    ''' caller sees the new flags.
    ''' </summary>
    Private Function AttivaRT() As String
        ParseCmd("NFIS")
        ParseCmd("TXT1,----------------------------")
        ParseCmd("TXT1,MESSA IN SERVIZIO")
        ParseCmd("TXT1,----------------------------")
        ParseCmd("NFIS")
        Dim I As Integer = CefDll.Write("1511", True)
        Dim sTemp As String = ""
        If I = 0 Then
            sTemp = CefDll.Read
        End If
        Return sTemp
    End Function

    ''' <summary>
    ''' Converts the first four reply characters to an Integer ("0123…" gives 123). Returns 0 when
    ''' the Write fails or the reply has four characters or fewer.
    ''' </summary>
    Private Function MF_LeggiLastZ() As Integer
        Dim RetCode As Integer = CefDll.Write("1104", True)
        If RetCode = 0 Then
            Dim sRet As String = CefDll.Read
            If sRet.Length > 4 Then
                Return sRet.Substring(0, 4)
            End If
            Return 0
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Offers to send the closes reported by RT_CheckZPending. On Yes it runs frmWaitExport with
    ''' "ZPending": an sResult of "OK" means success, and any other value is shown as the error
    ''' text. bMessage only controls the notice when nothing is pending.
    ''' </summary>
    Public Sub VerificaChiusureRT(ByVal bMessage As Boolean)
        Dim Msg As String = RT_CheckZPending()
        If Msg <> "" Then
            If MyMsgBox2(Msg, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                frmWaitExport.sRoutine = "ZPending"
                MyShowDialog(frmWaitExport)
                If frmWaitExport.sResult <> "OK" Then
                    MyMsgBox(frmWaitExport.sResult, MsgBoxStyle.DefaultButton1 Or MsgBoxStyle.Exclamation)
                Else
                    MyMsgBox("Le chiusure in sospeso sono state inviate correttamente", MsgBoxStyle.DefaultButton1 Or MsgBoxStyle.Information)
                End If
            End If
        Else
            If bMessage Then
                MyMsgBox("Non esiste nessuna chiusura in sospeso da inviare al server AE", MsgBoxStyle.DefaultButton1 Or MsgBoxStyle.Exclamation)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns a prompt about pending closes. It returns "" when none are pending, on older RT
    ''' printers, when 15140 returns a positive code, or on any logged exception. Offsets 1–4 count
    ''' closes discarded by the AE server; offsets 5–8 count failed sends.
    ''' </summary>
    Public Function RT_CheckZPending() As String
        Try
            If Not CefDll.AttivazioneRT.OldPrinterRT Then
                Dim RetCode As Integer
                RetCode = CefDll.Write("15140", True)
                If RetCode > 0 Then
                    Return ""
                Else
                    Dim sRet As String = CefDll.Read
                    Dim ScartateAE As String = sRet.Substring(1, 4)
                    Dim InvioFallito As String = sRet.Substring(5, 4)
                    If ScartateAE <> "0000" Or InvioFallito <> "0000" Then
                        Dim sMsg As String = ""
                        ' "0002" and "0001" give "2 chiusure scartate … e 1 chiusure non inviate
                        ' …". " e " joins the parts only when both counts are non-zero.
                        sMsg = sMsg & IIf(ScartateAE <> "0000", CStr(Val(ScartateAE)) & " chiusure scartate dal server AE", "")
                        sMsg = sMsg & IIf(InvioFallito <> "0000", IIf(sMsg <> "", " e ", "") & Val(InvioFallito) & " chiusure non inviate al server AE", "")
                        sMsg = "Esistono " & sMsg & vbCrLf & "Si desidera tentare l'invio ?"
                        ' Singular wording applies only when the combined count is 1, that is,
                        ' when exactly one field is non-zero.
                        If (Val(ScartateAE) + Val(InvioFallito)) = 1 Then
                            sMsg = sMsg.Replace("Esistono", "Esiste").Replace("chiusure scartate", "chiusura scartata").Replace("chiusure non inviate", "chiusura non inviata")
                        End If
                        Return sMsg
                    End If


                End If
            End If


        Catch ex As Exception
            LogErr(ex.Message)
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Returns a positive Write code on failure. Returns -1 when offsets 24–26 read "200" and
    ''' offsets 1–19, trimmed, read FUORI_SERVIZIO. Otherwise it returns the Write result.
    ''' </summary>
    Private Function RT_VerificaMagazzino() As Integer
        Dim I As Integer
        I = CefDll.Write("1510", False)
        If I > 0 Then Return I
        Dim r As String = CefDll.Read
        If r.Substring(24, 3) = "200" And r.Substring(1, 19).Trim = "FUORI_SERVIZIO" Then
            I = -1
        End If
        Return I
    End Function
End Class
