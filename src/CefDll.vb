' Wraps the fiscal printer driver CeFdll.dll. A session is opened over a serial port (OpenCom) or
' TCP (OpenEth), commands go out as strings through Write, replies come back through Read, and
' Close ends the session. Write deals with some printer codes itself: it waits out paper-out or
' cover-open, asks the operator to retry after manual use of the till, or for code 99 sends a
' follow-up command and may run an end-of-day close before resending. When bUtilizzaDLL is False,
' Write and Read forward to cItalPrinter instead. Driver calls that return nonzero are appended to
' CEFDLL_ERR.TXT, and with bCEFDLLDebug set the calls are also traced to CEFDLL_DEBUG.TXT.
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices

Friend Class CefDll

    ''' <summary>
    ''' When True, each driver call made through the wrappers below is also written to
    ''' CEFDLL_DEBUG.TXT and the console by LogCEFDLLDebug, not only the failing ones.
    ''' </summary>
    Public Shared bCEFDLLDebug As Boolean

    Public Structure tAttivazioneRT
        Public RT As Boolean
        Public generateChiavi As Boolean
        Public Censita As Boolean
        Public Attivazione As Boolean
        Public InService As Boolean
        Public MatricolaRT As String
        Public DataAttivazioneRT As Date
        Public InServiceDa As Date
        Public InMagazzino As Boolean
        Public OldPrinterRT As Boolean
    End Structure

    Public Shared GenerazioneArchitettura As Integer
    Public Shared AttivazioneRT As tAttivazioneRT

    ''' <summary>
    ''' Driver entry points. Callers treat a return of 0 as success and any other value as a printer
    ''' or driver code, and they pass the system error out-parameter on to the logs only. Strings
    ''' are marshalled ByRef as ANSI BSTRs and buffers as SAFEARRAYs of bytes.
    ''' </summary>
    Private Declare Ansi Function VbCEFOpen Lib "CeFdll.dll" (ByVal intCom As Integer, ByVal dwBaudRate As Integer, ByVal byParity As Byte, ByVal byDataBit As Byte, ByVal byStopBit As Byte, ByVal byFlowControl As Byte, ByRef lpdwSysError As Integer) As Integer
    Private Declare Ansi Function VbCEFOpenEth Lib "CeFdll.dll" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef textip As String, ByVal dwPort As Integer, ByRef lpdwSysError As Integer) As Integer
    Private Declare Ansi Function VbCEFWrite Lib "CeFdll.dll" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef textcmd As String, ByRef lpdwSysError As Integer) As Integer
    Private Declare Ansi Function VbCEFRead Lib "CeFdll.dll" (<MarshalAs(UnmanagedType.SafeArray)> ByRef RetData As Byte(), ByRef pdwByteRead As Integer, ByRef lpdwSysError As Integer) As Integer
    Private Declare Ansi Function VbCEFGetVersion Lib "CeFdll.dll" (<MarshalAs(UnmanagedType.SafeArray)> ByRef RetData As Byte(), ByRef lpdwSysError As Integer) As Integer
    Private Declare Ansi Function VbCEFClose Lib "CeFdll.dll" (ByRef lpdwSysError As Integer) As Integer

    ''' <summary>
    ''' Checked by Write and Read: when False, both skip the DLL and hand the call to cItalPrinter,
    ''' so OpenCom, OpenEth and Close are not involved in that path.
    ''' </summary>
    Public Shared bUtilizzaDLL As Boolean = True

    ''' <summary>
    ''' Returns the driver version as text. It reads bytes from index 1 of the returned array up to
    ''' the first zero byte, then turns commas into dots and drops spaces, so a raw "1, 2, 3" comes
    ''' back as "1.2.3". On an exception it logs and returns "".
    ''' </summary>
    Public Shared Function getDllVer() As String

        Dim i As Long
        Dim RetData(1000) As Byte
        Dim Ritorno As Integer
        Dim vRetErr As Integer

        Try

            Dim sRet As New StringBuilder
            Ritorno = VbCEFGetVersion(RetData, vRetErr)
            ' A nonzero driver code is only logged; the loop below still scans whatever is in the
            ' buffer.
            If Ritorno <> 0 Then LogCEFDLLErr("VbCEFGetVersion", sRet.ToString, Ritorno, vRetErr)

            i = 1
            While RetData(i) > 0
                sRet.Append(Chr(RetData(i)))
                i = i + 1
            End While

            If bCEFDLLDebug Then LogCEFDLLDebug("VbCEFGetVersion", sRet.ToString, Ritorno, vRetErr)

            Return sRet.ToString.Replace(",", ".").Replace(" ", "")

        Catch ex As Exception
            frmMain.LogErr("VbCEFGetVersion Error: " & ex.Message)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Opens a TCP session to the printer on fixed port 9100. An empty address shows a message and
    ''' returns 999 without calling the driver. Otherwise it retries for as long as the operator
    ''' answers Retry, so the result is 0 on success or the last driver code if the operator
    ''' cancelled.
    ''' </summary>
    Public Shared Function OpenEth(ByVal Ip As String) As Integer

        Dim vRet, vRetErr As Integer
        Dim bDone As Boolean

        If Ip = "" Then
            frmMain.MyMsgBox("Inserire l'indirizzo IP della stampante", vbCritical + vbSystemModal)
            Return 999
        End If

        Do

            vRet = VbCEFOpenEth(Ip, 9100, vRetErr)
            If bCEFDLLDebug Then LogCEFDLLDebug("VbCEFOpenEth", Ip & ",9100", vRet, vRetErr)
            Select Case vRet
                Case 0
                    bDone = True
                Case Else
                    LogCEFDLLErr("VbCEFOpenEth", Ip & ",9100", vRet, vRetErr)
                    If frmMain.MyMsgBox("Errore " & vRet & " della stampante fiscale." & vbNewLine & "Comando: VbCEFOpenEth", vbCritical + vbRetryCancel + vbSystemModal) = vbRetry Then
                        bDone = False
                    Else
                        bDone = True
                    End If
            End Select

        Loop Until bDone

        Return vRet

    End Function


    ''' <summary>
    ''' Opens serial port nCom (only 1 to 99 are accepted, otherwise 999 is returned) with fixed
    ''' line settings. The first nRetry attempts run unattended, 2 seconds apart, before the
    ''' operator is asked. With nRetry = 3, failures on attempts 1 and 2 just sleep and failure 3
    ''' prompts. Because nCounter keeps counting, each failure after a Retry prompts again at once.
    ''' The default of 1 prompts on the first failure.
    ''' </summary>
    Public Shared Function OpenCom(ByVal nCom As Integer, Optional ByVal nRetry As Integer = 1) As Integer

        Dim vRet, vRetErr, nCounter As Integer
        Dim bDone As Boolean

        If nCom <= 0 Or nCom > 99 Then
            frmMain.MyMsgBox("Numero di porta seriale non valido.", vbCritical + vbSystemModal)
            Return 999
        End If

        nCounter = 0

        Do

            vRet = VbCEFOpen(nCom, 19200, 1, 7, 0, 1, vRetErr)

            If bCEFDLLDebug Then LogCEFDLLDebug("VbCEFOpen", nCom.ToString & ", " & "19200, 1, 7, 0, 1", vRet, vRetErr)

            nCounter = nCounter + 1

            Select Case vRet
                Case 0

                    bDone = True

                Case Else
                    LogCEFDLLErr("VbCEFOpen", nCom.ToString & ", " & "19200, 1, 7, 0, 1", vRet, vRetErr)

                    ' nCounter is incremented before this test, so a failure on attempt nRetry, or
                    ' any later one, goes to the operator prompt rather than another silent wait.
                    If nCounter < nRetry Then
                        'Provo a riaprire la comunicazione dopo 2 secondi ...
                        bDone = False
                        System.Threading.Thread.Sleep(2000)
                    Else
                        If frmMain.MyMsgBox("Errore " & vRet & " della stampante fiscale." & vbNewLine & "Comando: VbCEFOpen", vbCritical + vbRetryCancel + vbSystemModal) = vbRetry Then
                            bDone = False
                        Else
                            bDone = True
                        End If
                    End If

            End Select

        Loop Until bDone

        Return vRet

    End Function

    ''' <summary>
    ''' Rewrites item text into the character set sent to the printer, keeping the length unchanged.
    ''' The outcome depends on the character. ASCII codes 42-63, letters, and the explicitly listed
    ''' symbols are kept. Italian accented vowels and the euro sign become plain letters. Everything
    ''' else, space included, becomes a space. With bControllaTotale, each "TOTALE" in any case has
    ''' its last letter replaced by a dot, so "Caffè &amp; totale" becomes "Caffe   total.". An
    ''' empty input comes back unchanged.
    ''' </summary>
    Public Shared Function SetDesCustom(ByVal Descrizione As String, Optional ByVal bControllaTotale As Boolean = True) As String

        Dim i As Integer
        Dim Carattere, RetVal As String
        Dim pos As Integer

        RetVal = Descrizione
        Descrizione = ""

        If Len(RetVal) > 0 Then

            For i = 1 To Len(RetVal)
                Carattere = Mid(RetVal, i, 1)
                ' Codes 42-63 cover the characters from '*' through '?', which takes in the digits
                ' and most arithmetic punctuation; the ElseIf list below adds the quote,
                ' apostrophe, parentheses, '@', '#' and '%'.
                If (Asc(Carattere) >= 42 And Asc(Carattere) <= 63) Or
            (Asc(Carattere) >= 65 And Asc(Carattere) <= 90) Or
            (Asc(Carattere) >= 97 And Asc(Carattere) <= 122) Then
                    Descrizione = Descrizione & Carattere
                ElseIf Carattere = "è" Or Carattere = "é" Then
                    Descrizione = Descrizione & "e"
                ElseIf Carattere = "à" Then
                    Descrizione = Descrizione & "a"
                ElseIf Carattere = "ì" Then
                    Descrizione = Descrizione & "i"
                ElseIf Carattere = "ò" Then
                    Descrizione = Descrizione & "o"
                ElseIf Carattere = "ù" Then
                    Descrizione = Descrizione & "u"
                ElseIf Carattere = "À" Or Carattere = "Á" Then
                    Descrizione = Descrizione & "A"
                ElseIf Carattere = "È" Or Carattere = "É" Then
                    Descrizione = Descrizione & "E"
                ElseIf Carattere = "Ì" Or Carattere = "Í" Then
                    Descrizione = Descrizione & "I"
                ElseIf Carattere = "Ò" Or Carattere = "Ó" Then
                    Descrizione = Descrizione & "O"
                ElseIf Carattere = "Ù" Or Carattere = "Ú" Then
                    Descrizione = Descrizione & "U"
                ElseIf Carattere = "€" Then
                    Descrizione = Descrizione & "E"
                ElseIf Carattere = "'" Or Carattere = "@" Or Carattere = """" Or Carattere = "/" Or Carattere = "*" Or Carattere = "+" Or Carattere = "-" Or Carattere = "(" Or Carattere = ")" Or Carattere = "#" Or Carattere = "%" Then
                    Descrizione = Descrizione & Carattere
                Else
                    Descrizione = Descrizione & " "
                End If
            Next

            If bControllaTotale Then
                ' Each pass replaces one occurrence, which removes that match, so the loop ends
                ' once no "TOTALE" remains.
                While Descrizione.ToUpper.Contains("TOTALE")
                    ' IndexOf gives the start of the match, so +5 points at its final 'E', for
                    ' example position 7 for "SUB TOTALE".
                    pos = Descrizione.ToUpper.IndexOf("TOTALE") + 5
                    Descrizione = Descrizione.Remove(pos, 1).Insert(pos, ".")
                End While
            End If

            RetVal = Descrizione

        End If

        Return RetVal

    End Function

    ''' <summary>
    ''' Maps a printer return code to an Italian message for the dialogs in Write. Codes with no
    ''' entry, gaps such as 8 or 20 included, fall to "Errore generico" plus the number, and 0 is
    ''' reported as unknown.
    ''' </summary>
    Public Shared Function CustomErrMsg(ByVal ErrCode As Long) As String

        Select Case ErrCode
            Case 0
                Return "Errore " & ErrCode & " sconosciuto"
            Case 1
                Return "Archivio non presente"
            Case 2
                Return "Errore lettura dati da Memoria Fiscale"
            Case 3
                Return "Valore non valido"
            Case 4
                Return "Errore interno di codice"
            Case 5
                Return "Operazione non possibile"
            Case 6
                Return "Errore scrittura logotipo in Memoria Fiscale"
            Case 7
                Return "Descrizione TOTALE non permesssa"
            Case 9
                Return "Superato massimo importo scontrino"
            Case 10
                Return "Superato massimo importo corrisp. giorno"
            Case 11
                Return "Valore ricevuto non congruente"
            Case 12
                Return "Data antecedente all'ultima memorizzata in Memoria Fiscale"
            Case 13
                Return "Data/Ora non valida"
            Case 14
                Return "Data differente"
            Case 15
                Return "Errore fatale CB/MF"
            Case 16
                Return "Carta esaurita"
            Case 17
                Return "Errore Slip Printer"
            Case 18
                Return "Manca intestazione"
            Case 19
                Return "Chiusura non scritta in Memoria Fiscale"
            Case 21
                Return "Documento già in corso"
            Case 22
                Return "Date diverse"
            Case 23
                Return "Totale negativo"
            Case 24
                Return "Lunghezza comando errata"
            Case 25
                Return "Pagamento incompleto"
            Case 26
                Return "Procedura interrotta dall'utente"
            Case 27
                Return "Errore nel database interno della cassa"
            Case 28
                Return "IVA non programmata su tabella in cassa"
            Case 29
                Return "IVA negativa"
            Case 30
                Return "DGFE esaurito"
            Case 31
                Return "DGFE quasi esaurito"
            Case 32
                Return "Inizializzazione DGFE non possibile"
            Case 33
                Return "DGFE non presente"
            Case 34
                Return "Dati DGFE errati"
            Case 35
                Return "Memoria Fiscale disconnessa"
            Case 36
                Return "Nessun dato trovato su DGFE"
            Case 38
                Return "DGFE non identificato"
            Case 39
                Return "SD/MMC con password"
            Case 40
                Return "Dato DGFE non presente"
            Case 41
                Return "DGFE errato"
            Case 42
                Return "Dati su DGFE non salvati"
            Case 43
                Return "DGFE non orginale (clonato)"
            Case 44
                Return "Upgrade fw richiesto"
            Case 47
                Return "Non fiscalizzato"
            Case 50
                Return "Memoria Fiscale non presente"
            Case 51
                Return "Memoria Fiscale esaurita"
            Case 52
                Return "Jumper HWINIT inserito"
            Case 53
                Return "MF già serializzata"
            Case 54
                Return "Necessaria chiusura fiscale"
            Case 55
                Return "Modalità training attiva"
            Case 56
                Return "Display cliente disconnesso."
            Case 57
                Return "Data/ora non impostati"
            Case 59
                Return "Dispositivo non fiscalizzabile"
            Case 60
                Return "Dispositivo non serializzabile"
            Case 61
                Return "24H superate dall'ultima chiusura - necessaria chiusura"
            Case 62
                Return "Ricezione dati in corso"
            Case 63
                Return "Transazione EFT-POS fallita"
            Case 64
                Return "Coperchio aperto"
            Case 65
                Return "Errore tensione alimentazione testina termica"
            Case 66
                Return "Errore temperatura testina termica"
            Case 67
                Return "Taglierina inceppata oppure errore op.sys."
            Case 68
                Return "Testina termica scollegata"
            Case 69
                Return "Lunghezza DGFE errata"
            Case 70
                Return "24H superate dalla ultima vendita - necessaria chiusura"
            Case 71
                Return "Seconda chiusura non permessa"
            Case 72
                Return "HWINIT richiesto"
            Case 73
                Return "Verifica Periodica scaduta - necessario intervento tecnico"
            Case 74
                Return "RX Timeout"
            Case 75
                Return "DGFE fiscale su dispositivo non fiscale"
            Case 76
                Return "DGFE non fiscale su dispositivo fiscale"
            Case 77
                Return "Memoria Fiscale chiusa/bloccata"
            Case 81 '0x51
                Return "Non serializzato"
            Case 82 '0x52
                Return "RT non attivato"
            Case 83 '0x53
                Return "RT non censito"
            Case 84 '0x54
                Return "RT certificato scaduto"
            Case 86 '0x56
                Return "Nessun file trovato"
            Case 87 '0x57
                Return "File aperto"
            Case 88 '0x58
                Return "Nessun file aperto"
            Case 89 '0x59
                Return "Errore generico del FileSystem di cassa"
            Case 90 '0x5A
                Return "Fine del file"
            Case 91 '0x5B
                Return "Disco pieno"
            Case 92 '0x5C
                Return "Parametro non valido"
            Case 93 '0x5D
                Return "File in sola scrittura"
            Case 94 '0x5E
                Return "File in sola lettura"
            Case 95 '0x5F
                Return "Errore lettura file"
            Case 96 '0x60
                Return "Errore scrittura file"
            Case 97
                Return "Operazione in corso. Attendere"
            Case 98
                Return "Cassa impegnata da operazioni eseguite manualmente"
            Case Else
                Return "Errore generico " & ErrCode
        End Select

    End Function

    ''' <summary>
    ''' Sends one command and returns the final printer code, 0 on success. Some codes are handled
    ''' before returning. For 16 and 64 it waits for the operator. For 98 the same command is resent
    ''' for as long as the operator chooses Retry. For 99 it runs a close-document and reply check.
    ''' Any other nonzero code shows a dialog only when bErrorMessage is True. The dialogs for 16,
    ''' 64, 98 and 99 appear regardless of that flag.
    ''' </summary>
    Public Shared Function Write(ByVal s As String, Optional ByVal bErrorMessage As Boolean = True) As Integer

        If Not bUtilizzaDLL Then Return cItalPrinter.Write(s, bErrorMessage)

        Dim vRetErr, RetVal As Integer
        Dim bInfinite As Boolean

        ' Stays -1 if an exception occurs before the first driver call returns, so the Catch block
        ' then reports -1.
        RetVal = -1

        Try

            bInfinite = False

            Do

                ' Only the code-98 branch can set this True, so every other outcome leaves the
                ' loop after a single send.
                bInfinite = False

                RetVal = VbCEFWrite(s, vRetErr)

                If bCEFDLLDebug Then LogCEFDLLDebug("VbCEFWrite", s, RetVal, vRetErr)
                If RetVal <> 0 Then LogCEFDLLErr("VbCEFWrite", s, RetVal, vRetErr)

                ' Codes 16 (paper out) and 64 (cover open) are handled alike. The loop sends "1009"
                ' until Read returns "00". The command s is not sent again here, and the caller
                ' gets 0 once the loop ends.
                If RetVal = 16 Or RetVal = 64 Then
                    'Attendo il cambio carta ...
                    Dim sCausa As String = If(RetVal = 64, "COPERCHIO APERTO nella stampante fiscale." & vbCrLf & "Chiudere il coperchio", "CARTA ESAURITA nella stampante fiscale." & vbCrLf & "Sostituire il rotolo")

                    ' Each pass shows the dialog first and sends "1009" only after it is
                    ' dismissed. The loop exits when Read returns exactly "00", so any other
                    ' reply, including an empty one, repeats the dialog.
                    Do
                        frmMain.MyMsgBox2(sCausa & " ed attendere l'eventuale ristampa dello scontrino in corso.", vbCritical + vbSystemModal)
                        RetVal = VbCEFWrite("1009", vRetErr)
                        If RetVal <> 0 Then LogCEFDLLErr("VbCEFWrite", "1009", RetVal, vRetErr)
                        If bCEFDLLDebug Then LogCEFDLLDebug("VbCEFWrite", "1009", RetVal, vRetErr)
                    Loop Until Read() = "00"

                    RetVal = 0

                ElseIf RetVal = 98 Then
                    ' If the operator chooses Retry, bInfinite is True and the outer loop resends
                    ' the same command s. If they cancel, 98 is returned to the caller.
                    bInfinite = frmMain.MyMsgBox3("Errore della stampante fiscale." & vbCrLf & RetVal & " - " & CustomErrMsg(RetVal) & vbCrLf & vbCrLf & "Completare o annullare l'operazione manuale " & vbCrLf & "attraverso la tastiera della cassa, poi premere RIPROVA. ", vbCritical + vbSystemModal + vbRetryCancel) = vbRetry

                ElseIf RetVal = 99 Then
                    'Cliente non fiscale

                    'Provo a chiudere il documento commerciale
                    RetVal = VbCEFWrite("1015", vRetErr)

                    If RetVal <> 0 Then LogCEFDLLErr("VbCEFWrite", "1015", RetVal, vRetErr)

                    If bCEFDLLDebug Then LogCEFDLLDebug("VbCEFWrite", "1015", RetVal, vRetErr)

                    ' The reply to "1015" decides the next step. "ERR214" triggers an end-of-day
                    ' close and a resend, and any other reply is shown to the operator.
                    Dim sRet As String = Read()

                    If sRet = "ERR214" Then

                        frmMain.MyMsgBox("ATTENZIONE ... il programma eseguirà una chiusura fiscale.", vbCritical + vbSystemModal)

                        'Esegui chiusura

                        frmMain.EseguiEod(True)

                        'Nuovo tentativo di inserimento
                        Return Write(s, bErrorMessage)

                    Else

                        'Visualizzo l'errore

                        If sRet.Length > 6 Then
                            ' Splits a reply longer than six characters into groups for display,
                            ' so "ABC123DEF" is shown as "ABC 123 DEF". Shorter replies are shown
                            ' as they are.
                            sRet = sRet.Substring(0, 3) & " " & sRet.Substring(3, 3) & " " & sRet.Substring(6)
                        End If

                        frmMain.MyMsgBox("Errore della stampante fiscale." & vbCrLf & "99 - " & sRet & vbCrLf & vbCrLf & "Comando: " & s, vbCritical + vbSystemModal)

                        ' Passing -999 for both codes makes LogCEFDLLErr leave out the vRet= and
                        ' vRetErr= fields.
                        LogCEFDLLErr("ERRORE 99", sRet, -999, -999)
                        RetVal = 99

                    End If

                ElseIf RetVal <> 0 Then
                    If bErrorMessage Then frmMain.MyMsgBox("Errore della stampante fiscale." & vbCrLf & RetVal & " - " & CustomErrMsg(RetVal) & vbCrLf & vbCrLf & "Comando: " & s, vbCritical + vbSystemModal)
                End If

            Loop Until Not bInfinite

            Return RetVal

        Catch ex As Exception
            LogCEFDLLErr("VbCEFWrite", s & vbTab & ex.Message, RetVal, vRetErr)
            Return RetVal
        End Try

    End Function

    ''' <summary>
    ''' Fetches the printer's pending reply as text. It copies bytes 1 through the reported count
    ''' into characters, one byte per character, and returns "" on an exception. Write relies on
    ''' this to poll for "00" and to check for "ERR214".
    ''' </summary>
    Public Shared Function Read() As String

        If Not bUtilizzaDLL Then Return cItalPrinter.Read

        Dim i As Long
        Dim RetData(1000) As Byte
        Dim vRead, RetVal, vRetErr As Integer
        Try
            Dim sRet As New StringBuilder
            RetVal = VbCEFRead(RetData, vRead, vRetErr)
            If RetVal <> 0 Then LogCEFDLLErr("VbCEFRead", sRet.ToString, RetVal, vRetErr)
            For i = 1 To vRead
                sRet.Append(Chr(RetData(i)))
            Next
            If bCEFDLLDebug Then LogCEFDLLDebug("VbCEFRead", sRet.ToString, RetVal, vRetErr)
            Return sRet.ToString
        Catch ex As Exception
            frmMain.LogErr("Read Error: " & ex.Message)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Ends the session opened by OpenCom or OpenEth. The driver code is only logged here; no
    ''' dialog is shown.
    ''' </summary>
    Public Shared Function Close() As Integer
        Dim vRet, vRetErr As Integer

        vRet = VbCEFClose(vRetErr)

        If bCEFDLLDebug Then LogCEFDLLDebug("VbCEFClose", "", vRet, vRetErr)
        If vRet <> 0 Then LogCEFDLLErr("VbCEFClose", "", vRet, vRetErr)

        ' Returns the driver return code, 0 once closed.
        Return vRet

    End Function

    ''' <summary>
    ''' Appends one tab-separated trace line, built as timestamp, vRet, call name, data and vRetErr,
    ''' to CEFDLL_DEBUG.TXT in the application folder and echoes it to the console. A code of -999
    ''' leaves that field empty.
    ''' </summary>
    Public Shared Sub LogCEFDLLDebug(ByVal sType As String, ByVal sData As String, ByVal vRet As Integer, ByVal vRetErr As Integer)

        ' Static locals keep the cached path and the lock object for the life of the process, and
        ' calls to this method are serialized.
        Static spath As String
        Dim s As String
        Static lock As New Object

        SyncLock lock
            ' The path is built on first use only and reused after that.
            If spath = "" Then spath = My.Application.Info.DirectoryPath & "\CEFDLL_DEBUG.TXT"
            s = Now.ToString("yyyy-MM-dd HH\:mm\:ss") & vbTab & IIf(vRet <> -999, "vRet=" & vRet.ToString, "") & vbTab & sType & vbTab & sData & vbTab & IIf(vRetErr <> -999, "vRetErr=" & vRetErr.ToString, "")
            ' Opens in append mode and closes the file on every call, so each line is on disk
            ' before the method returns.
            Using w As New StreamWriter(spath, True)
                w.WriteLine(s)
            End Using
            Console.WriteLine(s)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Same format and locking as LogCEFDLLDebug but writes to CEFDLL_ERR.TXT. Its Static lock is
    ''' separate, so the two files are guarded independently. It is called for nonzero driver
    ''' results whether or not bCEFDLLDebug is set.
    ''' </summary>
    Private Shared Sub LogCEFDLLErr(ByVal sType As String, ByVal sData As String, ByVal vRet As Integer, ByVal vRetErr As Integer)
        Static spath As String
        Dim s As String
        Static lock As New Object

        SyncLock lock
            If spath = "" Then spath = My.Application.Info.DirectoryPath & "\CEFDLL_ERR.TXT"
            s = Now.ToString("yyyy-MM-dd HH\:mm\:ss") & vbTab & IIf(vRet <> -999, "vRet=" & vRet.ToString, "") & vbTab & sType & vbTab & sData & vbTab & IIf(vRetErr <> -999, "vRetErr=" & vRetErr.ToString, "")
            Using w As New StreamWriter(spath, True)
                w.WriteLine(s)
            End Using
            Console.WriteLine(s)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Keeps the debug trace from growing without limit. Once CEFDLL_DEBUG.TXT is larger than
    ''' 10,000,000 bytes it is renamed to CEFDLL_DEBUG.old, and LogCEFDLLDebug then starts a new
    ''' file on its next append. Nothing happens if the file is missing or smaller.
    ''' </summary>
    Public Shared Sub LogCEFDLLDebugRotate()

        Static spath As String
        Dim spath2 As String

        If spath = "" Then spath = My.Application.Info.DirectoryPath & "\CEFDLL_DEBUG.TXT"

        If File.Exists(spath) Then

            Dim fi As New System.IO.FileInfo(spath)

            If fi.Length > 10000000 Then
                spath2 = System.IO.Path.ChangeExtension(spath, ".old")
                ' Deletes any earlier .old file first, because MoveTo cannot overwrite an existing
                ' target. So only one old generation is kept.
                If File.Exists(spath2) Then System.IO.File.Delete(spath2)
                fi.MoveTo(spath2)
            End If

        End If

    End Sub

End Class
