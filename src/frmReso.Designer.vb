<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReso
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnAnnulla = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblNDoc = New System.Windows.Forms.Label
        Me.txtNum1 = New System.Windows.Forms.TextBox
        Me.lblSep = New System.Windows.Forms.Label
        Me.txtNum2 = New System.Windows.Forms.TextBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblData = New System.Windows.Forms.Label
        Me.dtpData = New System.Windows.Forms.DateTimePicker
        Me.txtMatricola = New System.Windows.Forms.TextBox
        Me.lblMatricola = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnnulla.Location = New System.Drawing.Point(195, 304)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(75, 23)
        Me.btnAnnulla.TabIndex = 3
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(295, 304)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblNDoc
        '
        Me.lblNDoc.Location = New System.Drawing.Point(15, 102)
        Me.lblNDoc.Name = "lblNDoc"
        Me.lblNDoc.Size = New System.Drawing.Size(200, 19)
        Me.lblNDoc.TabIndex = 5
        Me.lblNDoc.Text = "Documento Commerciale di Vendita N.:"
        '
        'txtNum1
        '
        Me.txtNum1.Location = New System.Drawing.Point(18, 124)
        Me.txtNum1.MaxLength = 4
        Me.txtNum1.Name = "txtNum1"
        Me.txtNum1.Size = New System.Drawing.Size(71, 20)
        Me.txtNum1.TabIndex = 6
        '
        'lblSep
        '
        Me.lblSep.AutoSize = True
        Me.lblSep.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSep.Location = New System.Drawing.Point(102, 123)
        Me.lblSep.Name = "lblSep"
        Me.lblSep.Size = New System.Drawing.Size(15, 20)
        Me.lblSep.TabIndex = 7
        Me.lblSep.Text = "-"
        '
        'txtNum2
        '
        Me.txtNum2.Location = New System.Drawing.Point(129, 124)
        Me.txtNum2.MaxLength = 4
        Me.txtNum2.Name = "txtNum2"
        Me.txtNum2.Size = New System.Drawing.Size(71, 20)
        Me.txtNum2.TabIndex = 8
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(15, 34)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(289, 40)
        Me.lblInfo.TabIndex = 9
        Me.lblInfo.Text = "Le informazioni necessarie alla compilazione di questo campi possono essere repe" & _
            "rite dal documento di Vendita presentato dal cliente"
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(236, 102)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(109, 19)
        Me.lblData.TabIndex = 10
        Me.lblData.Text = "Emesso in data"
        '
        'dtpData
        '
        Me.dtpData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpData.Location = New System.Drawing.Point(239, 124)
        Me.dtpData.Name = "dtpData"
        Me.dtpData.Size = New System.Drawing.Size(113, 20)
        Me.dtpData.TabIndex = 11
        '
        'txtMatricola
        '
        Me.txtMatricola.Location = New System.Drawing.Point(18, 190)
        Me.txtMatricola.MaxLength = 11
        Me.txtMatricola.Name = "txtMatricola"
        Me.txtMatricola.Size = New System.Drawing.Size(182, 20)
        Me.txtMatricola.TabIndex = 13
        '
        'lblMatricola
        '
        Me.lblMatricola.Location = New System.Drawing.Point(15, 168)
        Me.lblMatricola.Name = "lblMatricola"
        Me.lblMatricola.Size = New System.Drawing.Size(355, 19)
        Me.lblMatricola.TabIndex = 12
        Me.lblMatricola.Text = "Inserire la matricola della cassa che ha generato il Documento di vendita"
        '
        'frmReso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(382, 339)
        Me.Controls.Add(Me.txtMatricola)
        Me.Controls.Add(Me.lblMatricola)
        Me.Controls.Add(Me.dtpData)
        Me.Controls.Add(Me.lblData)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.txtNum2)
        Me.Controls.Add(Me.lblSep)
        Me.Controls.Add(Me.txtNum1)
        Me.Controls.Add(Me.lblNDoc)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnAnnulla)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblNDoc As System.Windows.Forms.Label
    Friend WithEvents txtNum1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSep As System.Windows.Forms.Label
    Friend WithEvents txtNum2 As System.Windows.Forms.TextBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblData As System.Windows.Forms.Label
    Friend WithEvents dtpData As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtMatricola As System.Windows.Forms.TextBox
    Friend WithEvents lblMatricola As System.Windows.Forms.Label
End Class
