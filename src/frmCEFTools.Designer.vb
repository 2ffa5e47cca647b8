<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCEFTools
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtEJToScontr = New System.Windows.Forms.NumericUpDown()
        Me.txtEJFromScontr = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtEJTo = New System.Windows.Forms.NumericUpDown()
        Me.txtEJFrom = New System.Windows.Forms.NumericUpDown()
        Me.cmdPrintEJ_Num = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdPrintEJ_scontrini = New System.Windows.Forms.Button()
        Me.dtpEJDataScontr = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtMFTo = New System.Windows.Forms.NumericUpDown()
        Me.txtMFFrom = New System.Windows.Forms.NumericUpDown()
        Me.cmdPrintZ_Num = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdPrintZ_data = New System.Windows.Forms.Button()
        Me.dtpMFTo = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpMFFrom = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.numScTestImporto = New System.Windows.Forms.NumericUpDown()
        Me.txtScTestDescrizione = New System.Windows.Forms.TextBox()
        Me.btnStampaScontrino = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnImpostaDataOra = New System.Windows.Forms.Button()
        Me.btnChiusuraFiscale = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.cmdNuovoDGFE = New System.Windows.Forms.Button()
        Me.cmdFiscalizzazione = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.txtEJToScontr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEJFromScontr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEJTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEJFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtMFTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMFFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.numScTestImporto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(440, 362)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.btnImpostaDataOra)
        Me.TabPage1.Controls.Add(Me.btnChiusuraFiscale)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(432, 336)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Verificazione"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txtEJToScontr)
        Me.GroupBox3.Controls.Add(Me.txtEJFromScontr)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txtEJTo)
        Me.GroupBox3.Controls.Add(Me.txtEJFrom)
        Me.GroupBox3.Controls.Add(Me.cmdPrintEJ_Num)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.cmdPrintEJ_scontrini)
        Me.GroupBox3.Controls.Add(Me.dtpEJDataScontr)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 214)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(420, 116)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Stampa DGFE"
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Location = New System.Drawing.Point(4, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(408, 1)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Label13"
        '
        'txtEJToScontr
        '
        Me.txtEJToScontr.Location = New System.Drawing.Point(132, 23)
        Me.txtEJToScontr.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.txtEJToScontr.Name = "txtEJToScontr"
        Me.txtEJToScontr.Size = New System.Drawing.Size(70, 20)
        Me.txtEJToScontr.TabIndex = 13
        '
        'txtEJFromScontr
        '
        Me.txtEJFromScontr.Location = New System.Drawing.Point(35, 23)
        Me.txtEJFromScontr.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.txtEJFromScontr.Name = "txtEJFromScontr"
        Me.txtEJFromScontr.Size = New System.Drawing.Size(70, 20)
        Me.txtEJFromScontr.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(111, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(15, 13)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "al"
        '
        'txtEJTo
        '
        Me.txtEJTo.Location = New System.Drawing.Point(165, 84)
        Me.txtEJTo.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.txtEJTo.Name = "txtEJTo"
        Me.txtEJTo.Size = New System.Drawing.Size(94, 20)
        Me.txtEJTo.TabIndex = 10
        '
        'txtEJFrom
        '
        Me.txtEJFrom.Location = New System.Drawing.Point(35, 84)
        Me.txtEJFrom.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.txtEJFrom.Name = "txtEJFrom"
        Me.txtEJFrom.Size = New System.Drawing.Size(94, 20)
        Me.txtEJFrom.TabIndex = 9
        '
        'cmdPrintEJ_Num
        '
        Me.cmdPrintEJ_Num.Location = New System.Drawing.Point(271, 81)
        Me.cmdPrintEJ_Num.Name = "cmdPrintEJ_Num"
        Me.cmdPrintEJ_Num.Size = New System.Drawing.Size(143, 23)
        Me.cmdPrintEJ_Num.TabIndex = 8
        Me.cmdPrintEJ_Num.Text = "Stampa DGFE tra n.chius."
        Me.cmdPrintEJ_Num.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(144, 86)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "a"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "da"
        '
        'cmdPrintEJ_scontrini
        '
        Me.cmdPrintEJ_scontrini.Location = New System.Drawing.Point(271, 43)
        Me.cmdPrintEJ_scontrini.Name = "cmdPrintEJ_scontrini"
        Me.cmdPrintEJ_scontrini.Size = New System.Drawing.Size(143, 23)
        Me.cmdPrintEJ_scontrini.TabIndex = 5
        Me.cmdPrintEJ_scontrini.Text = "Stampa DGFE tra n.scontr."
        Me.cmdPrintEJ_scontrini.UseVisualStyleBackColor = True
        '
        'dtpEJDataScontr
        '
        Me.dtpEJDataScontr.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEJDataScontr.Location = New System.Drawing.Point(73, 49)
        Me.dtpEJDataScontr.Name = "dtpEJDataScontr"
        Me.dtpEJDataScontr.Size = New System.Drawing.Size(94, 20)
        Me.dtpEJDataScontr.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 53)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "del giorno"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "dal"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtMFTo)
        Me.GroupBox2.Controls.Add(Me.txtMFFrom)
        Me.GroupBox2.Controls.Add(Me.cmdPrintZ_Num)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cmdPrintZ_data)
        Me.GroupBox2.Controls.Add(Me.dtpMFTo)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.dtpMFFrom)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 112)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(420, 96)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Stampa Memoria Fiscale"
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Location = New System.Drawing.Point(6, 49)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(407, 1)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Label12"
        '
        'txtMFTo
        '
        Me.txtMFTo.Location = New System.Drawing.Point(165, 63)
        Me.txtMFTo.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.txtMFTo.Name = "txtMFTo"
        Me.txtMFTo.Size = New System.Drawing.Size(94, 20)
        Me.txtMFTo.TabIndex = 10
        '
        'txtMFFrom
        '
        Me.txtMFFrom.Location = New System.Drawing.Point(35, 63)
        Me.txtMFFrom.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.txtMFFrom.Name = "txtMFFrom"
        Me.txtMFFrom.Size = New System.Drawing.Size(94, 20)
        Me.txtMFFrom.TabIndex = 9
        '
        'cmdPrintZ_Num
        '
        Me.cmdPrintZ_Num.Location = New System.Drawing.Point(271, 60)
        Me.cmdPrintZ_Num.Name = "cmdPrintZ_Num"
        Me.cmdPrintZ_Num.Size = New System.Drawing.Size(143, 23)
        Me.cmdPrintZ_Num.TabIndex = 8
        Me.cmdPrintZ_Num.Text = "Stampa MF tra num. chius."
        Me.cmdPrintZ_Num.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(144, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "a"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 65)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(19, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "da"
        '
        'cmdPrintZ_data
        '
        Me.cmdPrintZ_data.Location = New System.Drawing.Point(271, 20)
        Me.cmdPrintZ_data.Name = "cmdPrintZ_data"
        Me.cmdPrintZ_data.Size = New System.Drawing.Size(143, 23)
        Me.cmdPrintZ_data.TabIndex = 5
        Me.cmdPrintZ_data.Text = "Stampa MF tra date"
        Me.cmdPrintZ_data.UseVisualStyleBackColor = True
        '
        'dtpMFTo
        '
        Me.dtpMFTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpMFTo.Location = New System.Drawing.Point(165, 21)
        Me.dtpMFTo.Name = "dtpMFTo"
        Me.dtpMFTo.Size = New System.Drawing.Size(94, 20)
        Me.dtpMFTo.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(144, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(15, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "al"
        '
        'dtpMFFrom
        '
        Me.dtpMFFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpMFFrom.Location = New System.Drawing.Point(35, 21)
        Me.dtpMFFrom.Name = "dtpMFFrom"
        Me.dtpMFFrom.Size = New System.Drawing.Size(94, 20)
        Me.dtpMFFrom.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "dal"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.numScTestImporto)
        Me.GroupBox1.Controls.Add(Me.txtScTestDescrizione)
        Me.GroupBox1.Controls.Add(Me.btnStampaScontrino)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 41)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 65)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Scontrino di prova"
        '
        'numScTestImporto
        '
        Me.numScTestImporto.DecimalPlaces = 2
        Me.numScTestImporto.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.numScTestImporto.Location = New System.Drawing.Point(153, 32)
        Me.numScTestImporto.Name = "numScTestImporto"
        Me.numScTestImporto.Size = New System.Drawing.Size(82, 20)
        Me.numScTestImporto.TabIndex = 5
        Me.numScTestImporto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numScTestImporto.Value = New Decimal(New Integer() {10, 0, 0, 131072})
        '
        'txtScTestDescrizione
        '
        Me.txtScTestDescrizione.Location = New System.Drawing.Point(6, 32)
        Me.txtScTestDescrizione.Name = "txtScTestDescrizione"
        Me.txtScTestDescrizione.Size = New System.Drawing.Size(141, 20)
        Me.txtScTestDescrizione.TabIndex = 3
        Me.txtScTestDescrizione.Text = "PROVA"
        '
        'btnStampaScontrino
        '
        Me.btnStampaScontrino.Location = New System.Drawing.Point(271, 29)
        Me.btnStampaScontrino.Name = "btnStampaScontrino"
        Me.btnStampaScontrino.Size = New System.Drawing.Size(143, 23)
        Me.btnStampaScontrino.TabIndex = 2
        Me.btnStampaScontrino.Text = "Stampa scontrino"
        Me.btnStampaScontrino.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(150, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Importo"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Descrizione riga"
        '
        'btnImpostaDataOra
        '
        Me.btnImpostaDataOra.Location = New System.Drawing.Point(159, 12)
        Me.btnImpostaDataOra.Name = "btnImpostaDataOra"
        Me.btnImpostaDataOra.Size = New System.Drawing.Size(147, 23)
        Me.btnImpostaDataOra.TabIndex = 1
        Me.btnImpostaDataOra.Text = "Imposta Data e Ora"
        Me.btnImpostaDataOra.UseVisualStyleBackColor = True
        '
        'btnChiusuraFiscale
        '
        Me.btnChiusuraFiscale.Location = New System.Drawing.Point(6, 12)
        Me.btnChiusuraFiscale.Name = "btnChiusuraFiscale"
        Me.btnChiusuraFiscale.Size = New System.Drawing.Size(147, 23)
        Me.btnChiusuraFiscale.TabIndex = 0
        Me.btnChiusuraFiscale.Text = "Chiusura Fiscale"
        Me.btnChiusuraFiscale.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cmdNuovoDGFE)
        Me.TabPage3.Controls.Add(Me.cmdFiscalizzazione)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(432, 336)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Servizio"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cmdNuovoDGFE
        '
        Me.cmdNuovoDGFE.Location = New System.Drawing.Point(169, 15)
        Me.cmdNuovoDGFE.Name = "cmdNuovoDGFE"
        Me.cmdNuovoDGFE.Size = New System.Drawing.Size(147, 23)
        Me.cmdNuovoDGFE.TabIndex = 3
        Me.cmdNuovoDGFE.Text = "Inizializza nuovo DGFE"
        Me.cmdNuovoDGFE.UseVisualStyleBackColor = True
        '
        'cmdFiscalizzazione
        '
        Me.cmdFiscalizzazione.Location = New System.Drawing.Point(4, 15)
        Me.cmdFiscalizzazione.Name = "cmdFiscalizzazione"
        Me.cmdFiscalizzazione.Size = New System.Drawing.Size(147, 23)
        Me.cmdFiscalizzazione.TabIndex = 2
        Me.cmdFiscalizzazione.Text = "Fiscalizzazione"
        Me.cmdFiscalizzazione.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(365, 372)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Chiudi"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmCEFTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(449, 400)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmCEFTools"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Strumenti"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.txtEJToScontr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEJFromScontr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEJTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEJFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtMFTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMFFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numScTestImporto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnImpostaDataOra As System.Windows.Forms.Button
    Friend WithEvents btnChiusuraFiscale As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents numScTestImporto As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtScTestDescrizione As System.Windows.Forms.TextBox
    Friend WithEvents btnStampaScontrino As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdPrintZ_data As System.Windows.Forms.Button
    Friend WithEvents dtpMFTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpMFFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMFTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtMFFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdPrintZ_Num As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEJTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtEJFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdPrintEJ_Num As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdPrintEJ_scontrini As System.Windows.Forms.Button
    Friend WithEvents dtpEJDataScontr As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtEJToScontr As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtEJFromScontr As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmdNuovoDGFE As System.Windows.Forms.Button
    Friend WithEvents cmdFiscalizzazione As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
