' Sends the command in cmd through CefDll when the form loads, then reports the outcome in
' frmCEFToolsRT.bCmdRes. On a write error it shows a message and closes. When
' AttivazioneRT.OldPrinterRT is set it records success and closes at once. Otherwise a background
' worker polls the device while a timer animates dots, and the worker's completion handler stores
' the result and closes the form. cmd must be set before the form loads.
Imports ValsaTro.CefDll
Public Class frmWaitCmd

    Private spunti As String = ""
    Public cmd As String

    Private Sub frmWaitCmd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset first so that every early close leaves False as the result.
        frmCEFToolsRT.bCmdRes = False
        Dim rRes As Integer = CefDll.Write(cmd, False)
        If rRes <> 0 Then
            frmMain.MyMsgBox("Errore durante l'esecuzione del comando richiesto", MsgBoxStyle.OkOnly, Nothing)
            Close()
        Else
            If CefDll.AttivazioneRT.OldPrinterRT Then
                frmCEFToolsRT.bCmdRes = True
                Close()
            Else
                ' The timer and the worker start together, and RunWorkerCompleted is the only
                ' place that stops the timer.
                Timer1.Enabled = True
                BackgroundWorkerRT.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub BackgroundWorkerRT_DoWork(ByVal sender As Object, _
                               ByVal e As System.ComponentModel.DoWorkEventArgs) _
                               Handles BackgroundWorkerRT.DoWork
        Dim bRes As Boolean = False
        Dim nRes As Integer
        Dim sRes As String
        ' Up to 101 polls, 500 ms apart, so roughly 50 seconds before giving up with False.
        For i As Integer = 0 To 100
            nRes = CefDll.Write("1510", False)
            If nRes = 0 Then
                sRes = CefDll.Read()
            Else
                frmMain.MyMsgBox("Errore durante l'esecuzione del comando richiesto", MsgBoxStyle.OkOnly, Nothing)
                Exit For
            End If
            ' A reply that is not exactly 30 characters long ends polling with False.
            If sRes.Length <> 30 Then Exit For
            ' A first character of "2" ends with False and "1" ends with True; any other character
            ' waits and polls again.
            If sRes.Substring(0, 1) = "2" Then
                Exit For
            ElseIf sRes.Substring(0, 1) = "1" Then
                bRes = True
                Exit For
            Else
                System.Threading.Thread.Sleep(500)
            End If
        Next
        e.Result = bRes
    End Sub

    Private Sub BackgroundWorkerRT_RunWorkerCompleted(ByVal sender As Object, _
                               ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                               Handles BackgroundWorkerRT.RunWorkerCompleted
        ' e.Result is the bRes that DoWork set.
        frmCEFToolsRT.bCmdRes = CBool(e.Result)
        Timer1.Enabled = False
        Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        spunti = spunti & "."
        ' The label shows one to seven dots, then clears on the eighth tick because length 8
        ' exceeds 7.
        If spunti.Length > 7 Then spunti = ""
        lblProgress.Text = spunti
    End Sub
End Class
