' Stand-in for the iptb control library, which can't be had here: an IP address box that frmMain's
' designer creates. It is a plain text box whose Text holds the address, with the ToolTipText that
' the designer sets.
Namespace iptb
    Public Class IPTextBox
        Inherits System.Windows.Forms.TextBox

        Public Property ToolTipText As String = ""
    End Class
End Namespace
