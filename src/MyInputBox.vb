''' <summary>
''' Asks for one line of text. OK puts the text into Value, Cancel leaves Value as it was.
''' </summary>
Public Class MyInputBox

    Public Overloads Function ShowDialog(ByVal Prompt As String, ByVal Title As String, ByVal DefaultText As String, ByRef Value As String, ByVal bPassword As Boolean) As DialogResult
        lblPrompt.Text = Prompt
        Me.Text = Title
        txtValue.Text = DefaultText
        txtValue.UseSystemPasswordChar = bPassword
        Dim res As DialogResult = MyBase.ShowDialog()
        If res = DialogResult.OK Then Value = txtValue.Text
        Return res
    End Function
End Class
