' Shuts down CefDll when the main form closes by handling its FormClosed event.
Imports System.Threading
Imports Microsoft.Win32
Imports iptb.IPTextBox

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FormClosed fires after closing is final, so a cancelled close never reaches this shutdown.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Spegne la DLL
        CefDll.Close()
    End Sub

End Class
