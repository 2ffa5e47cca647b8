' Dialog that asks for the document numbers, the date and, for a return, the matricola that
' ValidaParametriResoAnnullo could not take from its input. InitForm must be called before each
' showing: it clears the fields, resets bOk and decides whether the matricola is shown and
' required. btnOK_Click validates the entries and sets bOk, and the caller then reads bOk and the
' controls.
Imports System.Windows.Forms
''' <summary>
''' OK and Annulla end the modal dialog through DialogResult, which closes it without disposing it
''' and enables the forms it disabled, so the caller can still read bOk and the fields after
''' ShowDialog returns.
''' </summary>
Public Class frmReso
    ''' <summary>
    ''' Set True only by a successful OK. InitForm resets it, so a cancelled dialog leaves it False.
    ''' </summary>
    Public bOk As Boolean = False
    Dim mAnnullo As Boolean
    ''' <summary>
    ''' True only for a return whose matricola must be given; a void never requires it.
    ''' </summary>
    Dim mcheckMatricola As Boolean
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Exit Sub
    End Sub

    Private Sub frmReso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Checks run in order: empty fields, then a matricola of at least 11 characters, then
        ' numeric document numbers. The first failure shows a message and keeps the dialog open.
        If (mcheckMatricola = True And txtMatricola.Text = "") Or txtNum1.Text = "" Or txtNum2.Text = "" Then
            MsgBox("Indicare i dati del documento commerciale di Vendita", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If mcheckMatricola = True And txtMatricola.Text.Length < 11 Then
            MsgBox("Verificare la lunghezza della matricola inserita", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Not (IsNumeric(txtNum1.Text) And IsNumeric(txtNum2.Text)) Then
            MsgBox("Valore non valido nel numero documento", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Uppercased because the matricola patterns in ErroreMatricola accept only uppercase
        ' letters.
        txtMatricola.Text = txtMatricola.Text.ToUpper
        bOk = True
        Me.DialogResult = DialogResult.OK
    End Sub

    Public Sub InitForm(ByVal bAnnullo As Boolean, ByVal bCheckMatricola As Boolean)
        dtpData.Value = DateTime.Now
        txtNum1.Text = ""
        txtNum2.Text = ""
        txtMatricola.Text = ""
        txtMatricola.Visible = Not bAnnullo
        lblMatricola.Visible = Not bAnnullo
        If bAnnullo Then
            Me.Text = "Inserire i parametri mancanto per l'annullo"
        Else
            Me.Text = "Inserire i parametri mancanto per il reso"
        End If
        bOk = False
        mAnnullo = bAnnullo
        mcheckMatricola = bCheckMatricola And Not bAnnullo
    End Sub

    Private Sub frmReso_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub
End Class
