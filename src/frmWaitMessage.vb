Imports ValsaTro.CefDll

''' <summary>
''' Sends cmd in the background. sEsito holds the reply, or "Errore" when the write returns
''' non-zero or throws.
''' </summary>
Public Class frmWaitMessage

    ''' <summary>
    ''' The dot string grows by one on each tick, up to seven dots. The tick that would make it
    ''' eight resets it to empty, so the label shows a repeating row of dots.
    ''' </summary>
    Private spunti As String = ""
    Public cmd As String
    Public sEsito As String

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        spunti = spunti & "."
        If spunti.Length > 7 Then spunti = ""
        lblProgress.Text = spunti
    End Sub

    Private Sub frmWaitMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
        ' cmd must be set before the form loads, because DoWork reads it on the worker thread.
        BackgroundWorkerRT.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorkerRT_DoWork(ByVal sender As Object, _
                               ByVal e As System.ComponentModel.DoWorkEventArgs) _
                               Handles BackgroundWorkerRT.DoWork
        Dim sRes As String = "Errore"
        ' Read is called only when Write returns 0, so a failed write never waits for a reply.
        Dim nRes As Integer = CefDll.Write(cmd, False)
        If nRes = 0 Then
            sRes = CefDll.Read()
        End If
        e.Result = sRes
    End Sub

    Private Sub BackgroundWorkerRT_RunWorkerCompleted(ByVal sender As Object, _
                               ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                               Handles BackgroundWorkerRT.RunWorkerCompleted
        ' An exception in DoWork arrives here as e.Error, not as a throw.
        sEsito = If(e.Error Is Nothing, CStr(e.Result), "Errore")
        Timer1.Enabled = False
        ' sEsito is stored before closing, so code that runs after the form closes finds it
        ' already set.
        Close()
    End Sub
End Class
