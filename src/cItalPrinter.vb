' Drives a fiscal printer over a raw TCP socket on port 9100, wrapping each command in a
' checksummed frame and interpreting the printer's acknowledgement. Everything is Shared, so the
' process holds one connection. OpenEth fills client, stream and mIP; Write sends through
' PrivWrite and collects the reply with read2; Read later extracts the payload from the
' lastReadBuff that Write left behind. Write handles printer error codes by prompting the
' operator. On any communication exception it closes the socket and offers to reconnect to the
' remembered address before resending. Error and debug lines are appended to text files in the
' application directory.
Option Explicit On
Imports System.Net.Sockets
Imports System.IO
''' <summary>
''' La class cItalPrinter è responsabile della gestione della comunicazione seriale con la stampante fiscale. In pratica si occupa della sequenzialità delle operazioni per la stampa permettendo stampe sequenziali attraverso la class TCPClient
''' </summary>
Friend Class cItalPrinter
    ''' <summary>
    ''' The single shared stream for all commands, set only by OpenEth and used by PrivWrite and
    ''' read2, so OpenEth must have succeeded before either runs.
    ''' </summary>
    Private Shared stream As NetworkStream
    ''' <summary>
    ''' Buffer reused by PrivWrite for the outgoing frame and by read2 for receiving, reallocated on
    ''' every call.
    ''' </summary>
    Private Shared data As Byte()
    Private Shared client As TcpClient
    ''' <summary>
    ''' Reply of the last acknowledged command with its leading ACK removed; a NAK reply does not
    ''' refresh it, except on the paper/cover path, which empties it.
    ''' </summary>
    Private Shared lastReadBuff As String
    Private Shared lastFattImporto As Integer
    ''' <summary>
    ''' While False, Write and Read return at once without touching the socket; OpenEth sets it, and
    ''' CloseEth and Write's exception handler clear it.
    ''' </summary>
    Public Shared connected As Boolean = False
    ''' <summary>
    ''' Address from the last successful OpenEth, reused by Write when it reconnects.
    ''' </summary>
    Private Shared mIP As String
    ''' <summary>
    ''' When True, LogErr also appends every message to CEFDLL_LOG.txt.
    ''' </summary>
    Public Shared LogEnable As Boolean

    ''' <summary>
    ''' Returns 0 once connected, 999 for an empty address and -1 when the operator cancels; after a
    ''' connection exception it tries again for as long as the operator answers Retry.
    ''' </summary>
    Public Overloads Shared Function OpenEth(ByVal IP As String) As Integer
        If IP = "" Then
            frmMain.MyMsgBox("Inserire l'indirizzo IP della stampante", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, Nothing)
            Return 999
        End If
        Do
            Try
                ' The TcpClient constructor connects synchronously, so a refused or unreachable
                ' address throws here and lands in the Catch.
                client = New TcpClient(IP, 9100)
                mIP = IP ' The PrintServer ip is on port 9100
                ' Frames are small, and disabling Nagle sends each one immediately instead of
                ' waiting to coalesce it with later data.
                client.NoDelay = True
                client.ReceiveBufferSize = 1024
                client.SendBufferSize = 1024
                ' With this timeout, a blocking stream.Read in read2 throws IOException after 10 s
                ' without data, and read2 counts that as one wait tick.
                client.ReceiveTimeout = 10000 '10s tempo di attesa della risposta da parte della stampante
                stream = client.GetStream()
                connected = True
                Return 0
            Catch ex As System.Exception

                If frmMain.MyMsgBox("Errore di connessione alla stampante fiscale." _
                                    + vbCrLf + "Comando: OpenEth", MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal + MsgBoxStyle.Critical, Nothing) <> MsgBoxResult.Retry Then
                    Return -1
                End If
            End Try
        Loop
    End Function
    ''' <summary>
    ''' Only closes the socket and clears the flag; client and stream keep their references until
    ''' the next OpenEth replaces them.
    ''' </summary>
    Public Shared Sub CloseEth()
        If Not IsNothing(client) Then client.Close()
        connected = False
    End Sub

    ''' <summary>
    ''' Frames a command as STX, "000" plus the command, a two-digit checksum and ETX. Example:
    ''' "1009" becomes "0001009", whose ASCII codes sum to 48*5+49+57 = 346, so the checksum text is
    ''' "46" and the frame sent is STX 0001009 46 ETX.
    ''' </summary>
    Private Shared Sub PrivWrite(ByVal cmd As String)
        'Adding 000 at start of cmd-string
        cmd = "000" & cmd

        'Calculating checksum

        Dim checksum As Integer
        Dim car As Char
        For Each car In cmd
            checksum = checksum + Asc(car)
        Next
        ' STX is added only after summing, so it is excluded from the checksum; Mod 100 keeps the
        ' value to two digits.
        cmd = Chr(2) & cmd

        'Adding checksum in cmd-string
        cmd = cmd & (checksum Mod 100).ToString("00")

        'Add 0x03 at end of cmd-string
        cmd = cmd & Chr(3)

        'Converting string in byte-array
        data = System.Text.Encoding.ASCII.GetBytes(cmd)

        ' Send the message to the connected TcpServer. 
        stream.Write(data, 0, data.Length)

        ' No reply is read here, so every caller follows up with read2 to consume the printer's
        ' answer before sending the next frame.
        stream.Flush()

    End Sub

    ''' <summary>
    ''' Accumulates reply text until a chunk ends with ETX, or returns whatever arrived, possibly an
    ''' empty string, after mSleep*2+1 attempts. Each attempt blocks up to the 10 s ReceiveTimeout,
    ''' and a timeout adds a 500 ms pause. So read2(2) allows five attempts and read2(65) allows
    ''' 131.
    ''' </summary>
    Public Shared Function read2(mSleep As Integer) As String

        Dim read As String = ""
        Dim nbytes As Integer
        ' The VB bound is the last index, so this buffer holds 1025 bytes.
        data = New [Byte](1024) {}
        'qui lavoro con un ciclo, per poter definire je tempo massimo di attesa per la risposta
        'in quanto certi dati possono arrivare velocemente (es. 1510 risposta di 2 caratteri)
        'mentre altre possono arrivare molto lentamente
        For i As Integer = 0 To mSleep * 2
            Try
                'leggo i byte che arrivano velocemente e aggiungo la risposta a read
                nbytes = stream.Read(data, 0, data.Length)
                ' Bytes above 127 decode as '?' under ASCII. If the accumulated text is still
                ' empty, the end check below throws ArgumentOutOfRangeException, which the general
                ' Catch rethrows to Write.
                read += System.Text.Encoding.ASCII.GetString(data, 0, nbytes)
                'se nelle risposte ho una ETX allora la comunicazione e' terminata
                'esco senza aspettare il timeout
                If (read.Substring(read.Length - 1, 1)) = Chr(3) Then
                    ' A reply starting with two ACKs is cut to one, so Write still finds ACK at
                    ' index 0 and the later offsets match a single-ACK reply.
                    If read.StartsWith(Chr(6) & Chr(6)) Then 'doppio ACK: ne tolgo uno
                        read = read.Substring(1)
                    End If
                    Return read
                End If
            Catch ioex As IO.IOException
                ' non ha letto durante il timeout che si e' verificato, ma e' possibile che legga piu' tardi
                ' quindi aspetto la prossima condizione del ciclo for
                Threading.Thread.Sleep(500)
            Catch ex As Exception
                ' Anything other than a read timeout, such as a closed socket, propagates to
                ' Write, whose Catch handles reconnection.
                Throw ex
            End Try
        Next

        ' Reached when no ETX arrived in time; Write then judges the partial text by its first
        ' character.
        Return read

    End Function

    ''' <summary>
    ''' Writing function writes a command on the Protocol of Valsatro Driver.
    ''' If an error is detected, useful messages are shown (the customer will see what is going to happen)
    ''' </summary>
    Public Overloads Shared Function Write(ByVal cmd As String, Optional ByVal bErrorMessage As Boolean = True) As Integer
        ' Without a connection the command is skipped and reported as success (0).
        If Not connected Then
            Return 0
        End If
        ' Returns 0 for success or a resolved paper/cover error, the printer's two-digit code for
        ' other NAK replies, and -1 when the operator declines to reconnect. The outer loop
        ' resends the command after a reconnection; the inner loop resends it only for code 98.
        Dim retry As Boolean = True
        Dim lastError As Integer = 0
        Dim InternalLastError As String
        Dim readBuff As String

        While (retry)

            Dim retryCurrentCommand As Boolean = True
            Try
                While retryCurrentCommand
                    retryCurrentCommand = False

                    PrivWrite(cmd)
                    ' "2002" gets read2(65), the listed prefixes read2(40) and everything else
                    ' read2(2); the count only bounds the timeout retries, because read2 returns
                    ' as soon as ETX arrives.
                    If cmd = "2002" Then
                        readBuff = read2(65)
                    ElseIf cmd.StartsWith("7101") Or cmd.StartsWith("3013") Or cmd.StartsWith("3011") Or cmd.StartsWith("1516") Or cmd.StartsWith("1510") Or cmd.StartsWith("4004") Or cmd.StartsWith("8002") Then
                        readBuff = read2(40)
                    Else
                        readBuff = read2(2)
                    End If

                    ' An empty reply makes Substring throw, which sends control to the
                    ' reconnection handler below.
                    Dim checkByte As Char = readBuff.Substring(0, 1)
                    ' A reply with "ERR" at indices 5-7 counts as NAK even if it starts with ACK.
                    ' The code is then read from indices 8-9; for example, "xxxxxERR16..." gives
                    ' 16.
                    If readBuff.Length > 10 AndAlso readBuff.Substring(5, 3) = "ERR" Then checkByte = Chr(21)
                    ' ****************************************************************
                    ' Start of response string checking
                    ' ****************************************************************
                    Select Case checkByte
                        Case Chr(6) ' success, the result buffer contains a succefull return code. For commands with return value, the firdt charactergives the length of the rpecv message
                            ' Only the leading ACK is dropped here; Read later strips the
                            ' remaining header and trailer.
                            lastReadBuff = readBuff.Substring(1)
                            lastError = 0
                            ' ****************************************************************
                            ' Logging eventuale dell'OK pos conferma
                            ' ****************************************************************
                            If CefDll.bCEFDLLDebug Then LogCEFDLLDebug("Write", cmd, lastReadBuff)


                        Case Chr(21) ' failure ,error occurred ,the following byte represent an error code
                            ' A reply too short for index 8-9, or a non-numeric code in CInt,
                            ' throws and is handled like a communication failure.
                            InternalLastError = readBuff.Substring(8, 2)
                            LogErr(cmd & vbTab & InternalLastError & vbTab, True)
                            lastError = CInt(InternalLastError)
                            Select Case lastError
                                ' For paper out or cover open, the original command is not resent.
                                ' Instead the operator is prompted and the printer polled with
                                ' "1009" until it answers "00".
                                Case 16, 64
                                    ' ES 16 Carta esaurita
                                    ' ES 64 Coperchio aperto

                                    Dim riprintRequired As String = "11"
                                    Do While riprintRequired <> "00"
                                        frmMain.MyMsgBox(If(lastError = 64, "Coperchio aperto nella stampante fiscale." & vbCrLf & vbCrLf & "Chiudere il coperchio", "Carta esaurita nella stampante fiscale." & vbCrLf & vbCrLf _
                                        & "Sostituire il rotolo") & " ed attendere la eventuale ristampa.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, Nothing)
                                        lastReadBuff = ""
                                        PrivWrite("1009")
                                        riprintRequired = read2(2)
                                        ' Only replies longer than 12 characters are cut to the
                                        ' two characters at index 9. A shorter reply is compared
                                        ' whole, so anything other than exactly "00" repeats the
                                        ' prompt.
                                        If (riprintRequired.Length > 12) Then
                                            riprintRequired = riprintRequired.Substring(9, 2)
                                        End If
                                        LogErr("1009" & vbTab & "0" & vbTab & riprintRequired, True)
                                    Loop
                                    ' Once the printer reports "00" the error counts as resolved,
                                    ' and Write returns 0 without sending cmd again.
                                    lastError = 0
                                Case 98
                                    ' ES 98 Cassa impegnata da operazioni eseguite manualmente
                                    frmMain.MyMsgBox("Stampante fiscale impegnata da un uso manuale." & vbCrLf & vbCrLf _
                                        & "Completare o annullare l'operazione tramite la tastiera, poi premere OK.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, Nothing)
                                    ' After the operator confirms, the inner While sends the same
                                    ' command again.
                                    retryCurrentCommand = True
                                ' For code 99 the printer is asked for the detailed error with
                                ' "1015"; a reply of 12 characters or fewer is ignored and 99 is
                                ' returned.
                                Case 99
                                    ' Es 99 Problema non identificato, richiedere dettaglio del problema
                                    ' Es. ERR 200   Slip in posizione errata
                                    PrivWrite("1015")
                                    Dim errorResponse As String
                                    errorResponse = read2(2)
                                    If (errorResponse.Length > 12) Then
                                        LogErr("1015" & vbTab & "0" & vbTab & errorResponse, True)
                                        ' On ERR214, frmMain.EseguiEod runs first, then the same
                                        ' command goes through a recursive Write whose result
                                        ' replaces this call's.
                                        If errorResponse.Contains("ERR214") Then
                                            frmMain.MyMsgBox("ATTENZIONE ... il programma eseguirà una chiusura fiscale.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, Nothing)
                                            frmMain.EseguiEod(True)
                                            Return Write(cmd, bErrorMessage)
                                        Else
                                            ' Other details are only shown to the operator;
                                            ' lastError stays 99 and is returned.
                                            frmMain.MyMsgBox("Errore della stampante fiscale." & vbCrLf & "99 - " & errorResponse & vbCrLf & vbCrLf & "Comando: " & cmd, MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, Nothing)
                                        End If
                                    End If
                            End Select

                    End Select
                End While
                ' Reached when the inner loop ends without an exception, including after NAK codes
                ' that were only logged.
                retry = False

            Catch ex As Exception
                ' Any exception while sending or parsing lands here. The socket is closed and the
                ' operator is asked again until they refuse or OpenEth succeeds against the
                ' remembered mIP.
                connected = False
                CloseEth()
                While Not connected
                    If frmMain.MyMsgBox("Errore di comunicazione con la stampante fiscale. Si desidera tentare la riconnessione ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal, Nothing) <> MsgBoxResult.Yes Then Exit While
                    ' OpenEth runs its own Retry/Cancel loop; if that ends with -1, connected
                    ' stays False and this loop asks again.
                    OpenEth(mIP)
                End While
                If connected Then
                    ' After reconnecting, the whole command is sent again from the start.
                    retry = True
                Else
                    ' Giving up returns -1, so the command counts as failed.
                    Return -1
                End If
            End Try
        End While
        ' Holds the code of the last reply processed in the inner loop.
        Return lastError
    End Function
    ''' <summary>
    ''' Returns the payload of the last acknowledged reply. With 12 or more characters it drops the
    ''' first 8 and the last 3; for example, a 20-character lastReadBuff yields Substring(8, 9), the
    ''' characters at indices 8 to 16. Shorter text is returned unchanged.
    ''' </summary>
    Public Overloads Shared Function Read() As String
        If Not connected Then
            Return ""
        End If
        'ogni tanto arriva !La teoria potrebbe dirci, dalla parte della stampante
        'a questo punto dovrebbe essere ritornato il contenuto del buffer di risposta strippando i primi 8 ed ultimi 3 caratteri

        Try
            If lastReadBuff.Length >= 12 Then Return lastReadBuff.Substring(8, lastReadBuff.Length - 3 - 8)
            Read = lastReadBuff
        Catch ex As Exception
            ' Reached when lastReadBuff is still Nothing because no Write has been acknowledged
            ' yet; it becomes an empty string.
            lastReadBuff = ""
            Read = lastReadBuff
        End Try
    End Function
    ''' <summary>
    ''' Sends cmd through Write, ignores its return code and returns lastReadBuff without the
    ''' stripping that Read() does; unless the reply was acknowledged, the text may belong to an
    ''' earlier command.
    ''' </summary>
    Public Overloads Shared Function Read(ByVal cmd As String) As String
        Write(cmd)
        Read = lastReadBuff
    End Function
    ''' <summary>
    ''' Timestamps use dots instead of colons. With bErr the line goes to CEFDLL_ERR.txt, and with
    ''' LogEnable also to CEFDLL_LOG.txt; each file is opened in append mode and closed on every
    ''' call.
    ''' </summary>
    Public Shared Sub LogErr(ByVal sMsg As String, ByVal bErr As Boolean)
        Dim now = DateTime.Now
        Dim s As String = now.ToString("yyyy-MM-dd HH.mm.ss") & vbTab & sMsg

        If bErr Then
            Dim tw3 As StreamWriter = New StreamWriter(My.Application.Info.DirectoryPath & "\CEFDLL_ERR.txt", True)
            tw3.WriteLine(s)
            tw3.Close()
        End If

        If LogEnable Then
            Dim tw As StreamWriter = New StreamWriter(My.Application.Info.DirectoryPath & "\CEFDLL_LOG.txt", True)
            tw.WriteLine(s)
            tw.Close()
        End If
    End Sub
    ''' <summary>
    ''' Maps a printer error code to an Italian description; 0, and codes without a Case such as 8
    ''' or 20, get generic text that includes the number. It is an instance method, so it needs a
    ''' cItalPrinter object, unlike the Shared members.
    ''' </summary>
    Public Function CustomErrMsg(ByVal ErrCode As Long) As String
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
            Case 81
                Return "Non serializzato"
            Case 82
                Return "RT non attivato"
            Case 83
                Return "RT non censito"
            Case 84
                Return "RT certificato scaduto"
            Case 86
                Return "Nessun file trovato"
            Case 87
                Return "File aperto"
            Case 88
                Return "Nessun file aperto"
            Case 89
                Return "Errore generico del FileSystem di cassa"
            Case 90
                Return "Fine del file"
            Case 91
                Return "Disco pieno"
            Case 92
                Return "Parametro non valido"
            Case 93
                Return "File in sola scrittura"
            Case 94
                Return "File in sola lettura"
            Case 95
                Return "Errore lettura file"
            Case 96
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
    ''' The Static locals keep the file name and lock across calls, so concurrent callers take turns
    ''' on oLck while appending. Each line holds the time, the reply, the call type and the command,
    ''' and is also echoed to the console.
    ''' </summary>
    Private Shared Sub LogCEFDLLDebug(ByVal sType As String, ByVal sData As String, ByVal vRet As String)
        Static sFileName As String
        Static oLck As New Object
        Dim s As String
        SyncLock oLck
            If sFileName = "" Then
                sFileName = My.Application.Info.DirectoryPath & "\CEFDLL_DEBUG.TXT"
            End If

            s = Now.ToString("yyyy-MM-dd HH\:mm\:ss") & vbTab & vRet & vbTab & sType & vbTab & sData & vbTab

            Using swT As New StreamWriter(sFileName, True)
                swT.WriteLine(s)
            End Using

            Console.WriteLine(s)
        End SyncLock
    End Sub
    ''' <summary>
    ''' Follows the same pattern as LogCEFDLLDebug with an integer result, appending to
    ''' CEFDLL_ERR.TXT, the name LogErr also uses apart from letter case.
    ''' </summary>
    Private Shared Sub LogCEFDLLErr(ByVal sType As String, ByVal sData As String, ByVal vRet As Integer)
        Static sFileName As String
        Static oLck As New Object
        Dim s As String
        SyncLock oLck
            If sFileName = "" Then
                sFileName = My.Application.Info.DirectoryPath & "\CEFDLL_ERR.TXT"
            End If

            s = Now.ToString("yyyy-MM-dd HH\:mm\:ss") & vbTab & vRet & vbTab & sType & vbTab & sData & vbTab

            Using swT As New StreamWriter(sFileName, True)
                swT.WriteLine(s)
            End Using

            Console.WriteLine(s)
        End SyncLock
    End Sub
End Class
