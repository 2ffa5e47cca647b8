' Exports closure XML files from the device, or checks pending closures, inside a wait dialog
' whose VisibleChanged handler picks the job from sRoutine. For "Corrispettivi", EsportaFileDaRT
' walks numbers iDa to ia and asks RT_MF2Xml to list device folders for a matching XML.
' EsportaFile then pulls that file in chunks into a local Corrispettivi folder. "ZPending" stores
' RT_SendZPending's text in sResult, and "Attendi" only runs a seven-second progress bar. All
' device traffic goes through CefDll.Write and Read, and a nonzero Write result is treated as
' failure.
Imports System.IO
Imports ValsaTro.CefDll

''' <summary>
''' Wait dialog driven by its public fields. Set sRoutine (and iDa, ia for "Corrispettivi") before
''' showing it. The VisibleChanged handler runs the job and then closes the form.
''' </summary>
Public Class frmWaitExport

    ''' <summary>
    ''' First and last closure numbers for "Corrispettivi", both inclusive.
    ''' </summary>
    Public iDa As Integer
    Public ia As Integer
    Public sRoutine As String = ""
    ''' <summary>
    ''' Set only by "ZPending"; it holds "OK" or an error text.
    ''' </summary>
    Public sResult As String

    Private Sub frmWaitExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub EsportaFileDaRT(ByVal nStart As Integer, ByVal nStop As Integer)
        Try
            ' The reply past its first three characters is the base path, and its EXPORT part is
            ' swapped for FAIL, NORESP and OK to name the folders searched below.
            If CefDll.Write("741602", True) = 0 Then
                'VISUALIZZO LE PROPRIETA' DELLA NUOVA BARRA PER LO STATO DI AVANZAMNETO ESPORTAZIONE
                ProgressBar1.Visible = (nStop - nStart) >= 1
                ProgressBar1.Minimum = nStart
                ProgressBar1.Maximum = nStop
                Dim prefix As String = CefDll.Read.Substring(3)
                Dim sPrefixFail As String = prefix.Replace("EXPORT", "FAIL")
                Dim sPrefixNoResp As String = prefix.Replace("EXPORT", "NORESP")
                Dim SPrefixOk As String = prefix.Replace("EXPORT", "OK")
                ' Records which numbers the first pass found, so the second pass retries only the
                ' rest.
                Dim EvasiOk As New Dictionary(Of Integer, Boolean)
                For j As Integer = nStart To nStop
                    EvasiOk.Add(j, False)
                Next
                For i As Integer = nStart To nStop
                    ProgressBar1.Value = i
                    lblTitle.Text = "Esportazione chiusura Num. " & i & " in corso ..."
                    Application.DoEvents()
                    Application.DoEvents()
                    ' Folders hold 25 closures each. For i = 37, (37-1) Mod 25 = 11, so ciclo =
                    ' 26, cicloZ = 50 and mPath = "Z0026_Z0050".
                    Dim ciclo As Integer = i - ((i - 1) Mod 25)
                    Dim cicloZ As Integer = (i - ((i - 1) Mod 25)) + 24
                    Dim mPath As String = "Z" & ciclo.ToString.PadLeft(4, CChar("0")) & "_Z" & cicloZ.ToString.PadLeft(4, CChar("0"))
                    If EvasiOk.ContainsKey(i) Then EvasiOk(i) = RT_MF2Xml(SPrefixOk & "\" & mPath, i) 'Cerco nella cartella Z0001_Z0025
                Next
                ' The second pass tries the base folder, then FAIL, then NORESP, stopping at the
                ' first hit; those outcomes are not stored.
                For i As Integer = nStart To nStop
                    If EvasiOk.ContainsKey(i) Then
                        If EvasiOk(i) = False Then
                            ProgressBar1.Value = i
                            Application.DoEvents()
                            Application.DoEvents()
                            Dim bEsito As Boolean = RT_MF2Xml(prefix, i) 'Cerco nella sola cartella principale
                            If bEsito = False Then bEsito = RT_MF2Xml(sPrefixFail, i) 'Cerco nella sola cartella principale
                            If bEsito = False Then bEsito = RT_MF2Xml(sPrefixNoResp, i) 'Cerco nella sola cartella principale
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' An exception abandons every remaining number, and the error is only logged.
            frmMain.LogErr(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the device folder entry by entry and exports the first matching XML, returning whether
    ''' it did. The folder is sent with 7410, each next entry is fetched with 7411 until that fails,
    ''' and 7412 is sent before every return.
    ''' </summary>
    Public Function RT_MF2Xml(ByVal mPath As String, ByVal Numz As Integer) As Boolean

        Try
            If mPath <> "" Then
                ' A 14-character path is sent as "7410014" followed by the path.
                If CefDll.Write("7410" & mPath.Length.ToString.PadLeft(3, CChar("0")) & mPath, True) > 0 Then
                    CefDll.Write("7412", True)
                    Return False
                End If
                Do
                    Dim sFile As String = CefDll.Read().ToUpper
                    If Not sFile.Contains("R_") And Not sFile.Contains("TEC") And Not sFile.Contains("SIM") Then
                        If sFile.Contains("_Z") Then
                            If sFile.EndsWith(".XML") Then
                                ' The closure number comes from characters 17 to 20 of the
                                ' upper-cased entry. A short or non-numeric entry throws, and the
                                ' Catch returns False.
                                Dim NumeroZ As Integer = CInt(sFile.Substring(17, 4))
                                If NumeroZ = Numz Then
                                    ' The entry past its first three characters is the file name,
                                    ' appended to mPath.
                                    EsportaFile(mPath & "\" & sFile.Substring(3), NumeroZ)
                                    CefDll.Write("7412", True)
                                    Return (True)
                                End If
                            End If
                        End If
                    End If

                    ' se ho terminato tutti i files
                    ' restituisco False se non ho trovato il fiscale
                    If CefDll.Write("7411", False) > 0 Then
                        CefDll.Write("7412", True)
                        Return (False)
                    End If
                Loop
            Else
                Return False
            End If
        Catch ex As Exception
            frmMain.LogErr(ex.Message)
            CefDll.Write("7412", True)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Sends 74000001 with the length-prefixed path, then repeats 7403120 until a Write fails,
    ''' appending each reply minus three characters. It then sends 7408 and saves any text received.
    ''' </summary>
    Private Sub EsportaFile(ByVal FileName As String, ByVal NumZ As Integer)
        FileName = FileName.Length.ToString.PadLeft(3, CChar("0")) & FileName
        Dim bRes As Boolean ' flag di completamento
        Dim Camm As New Text.StringBuilder
        If CefDll.Write("74000001" & FileName, True) = 0 Then ' invio comando
            Do Until bRes = True
                If CefDll.Write("7403120", False) = 0 Then ' invio comando
                    Camm.Append(CefDll.Read.Substring(3))
                Else ' se ho terminato il files (bRes = True)
                    bRes = True
                End If
            Loop
            CefDll.Write("7408", True)
            If Camm.ToString.Length > 0 Then
                Dim sName As String = "CORRISPETTIVI_" & Date.Now.ToString("yyyyMMddHHmmss") & "_" & NumZ & ".xml"
                sName = sName.Replace("/", "").Replace(":", "")
                ' Throws if the Corrispettivi folder is missing under the application folder;
                ' RT_MF2Xml's Catch logs it and returns False.
                File.WriteAllText(My.Application.Info.DirectoryPath & "\Corrispettivi\" & sName, Camm.ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Polls 15140 up to 11 times, one second apart, and returns "OK" once both four-digit counters
    ''' read "0000"; otherwise it returns an error text.
    ''' </summary>
    Public Function RT_SendZPending() As String
        Try
            ProgressBar1.Visible = False
            lblTitle.Text = "Verifica collegamento con il server AE in corso ..."
            Application.DoEvents()
            Application.DoEvents()

            If CefDll.Write("6403", True) > 0 Then
                Return "Errore nel tentativo di invio dati"
            Else
                lblTitle.Text = "Tentativo di invio dati al server in corso"
                For i As Integer = 0 To 10
                    Application.DoEvents()
                    Application.DoEvents()
                    Dim rWrite As Integer = CefDll.Write("15140", True)
                    If rWrite > 0 Then
                        Return "Errore nel conteggio chiusure sospese"
                    Else
                        Dim sRead As String = CefDll.Read
                        ' For example, a reply "X00020003" gives "0002" and "0003", so it waits
                        ' and retries. Replies shorter than nine characters throw into the Catch.
                        Dim sSospesi As String = sRead.Substring(1, 4)
                        Dim sRecord As String = sRead.Substring(5, 4)
                        If sSospesi = "0000" And sRecord = "0000" Then
                            Return "OK"
                        Else
                            Threading.Thread.Sleep(1000)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            frmMain.LogErr(ex.Message)
            CefDll.Write("7412", True)
        End Try
        ' Reached when all polls are used up or after an exception.
        Return "Errore invio generico"
    End Function

    ''' <summary>
    ''' Runs each time the dialog becomes visible, so the label shows; Shown is raised only the first
    ''' time under Mono, and the dialog is shown again for every export. Close is always reached, so
    ''' an unknown sRoutine closes at once.
    ''' </summary>
    Private Sub frmWaitExport_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        ' Close also raises VisibleChanged; this guard keeps the job from running a second time.
        If Not Visible Then Exit Sub
        If sRoutine = "Corrispettivi" Then
            EsportaFileDaRT(iDa, ia)
        ElseIf sRoutine = "ZPending" Then
            sResult = RT_SendZPending()
        ElseIf sRoutine = "Attendi" Then
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 7
            lblTitle.Text = "Attendere il termine della chiusura ..."
            ' Blocks the UI thread about seven seconds; DoEvents keeps the bar repainting between
            ' sleeps.
            For i As Integer = 1 To 7
                ProgressBar1.Value = i
                Application.DoEvents()
                Application.DoEvents()
                Threading.Thread.Sleep(1000)
            Next
        End If
        Close()
    End Sub
End Class
