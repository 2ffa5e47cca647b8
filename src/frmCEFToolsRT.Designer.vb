<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCEFToolsRT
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.btnSospendi = New System.Windows.Forms.Button()
        Me.lblInMagazzinoR = New System.Windows.Forms.Label()
        Me.lblInMagazzino = New System.Windows.Forms.Label()
        Me.lblStatoInSerR = New System.Windows.Forms.Label()
        Me.lblStatoInSer = New System.Windows.Forms.Label()
        Me.lblStatoDataMessaSerR = New System.Windows.Forms.Label()
        Me.lblStatoDataMessaSer = New System.Windows.Forms.Label()
        Me.lblStatoAttR = New System.Windows.Forms.Label()
        Me.lblStatoAtt = New System.Windows.Forms.Label()
        Me.lblStatoCenR = New System.Windows.Forms.Label()
        Me.lblStatoCen = New System.Windows.Forms.Label()
        Me.lblStatoChiGenR = New System.Windows.Forms.Label()
        Me.lblStatoChiGen = New System.Windows.Forms.Label()
        Me.lblStatoModAttR = New System.Windows.Forms.Label()
        Me.lblStatoModAtt = New System.Windows.Forms.Label()
        Me.lblStatoInfo = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnGeneraChiave = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnCensimento = New System.Windows.Forms.Button()
        Me.lblCensimentoPIL = New System.Windows.Forms.Label()
        Me.txtCensimentoPIL = New System.Windows.Forms.TextBox()
        Me.lblCensimentoCFT = New System.Windows.Forms.Label()
        Me.txtCensimentoCFT = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dtpAttivazioneData = New System.Windows.Forms.DateTimePicker()
        Me.btnAttivazione = New System.Windows.Forms.Button()
        Me.chkAttivaRT = New System.Windows.Forms.CheckBox()
        Me.lblAttivazioneCFE = New System.Windows.Forms.Label()
        Me.txtAttivazioneCFE = New System.Windows.Forms.TextBox()
        Me.lblAttivazionePIL = New System.Windows.Forms.Label()
        Me.txtAttivazionePIL = New System.Windows.Forms.TextBox()
        Me.lblAttivazioneCFT = New System.Windows.Forms.Label()
        Me.txtAttivazioneCFT = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnServizio = New System.Windows.Forms.Button()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.lblIntTecnicoNote = New System.Windows.Forms.Label()
        Me.txtIntTecnicoNote = New System.Windows.Forms.TextBox()
        Me.lblIntTecnicoCIT = New System.Windows.Forms.Label()
        Me.cbxIntTecnicoCIT = New System.Windows.Forms.ComboBox()
        Me.btnIntTecnicoEND = New System.Windows.Forms.Button()
        Me.btnIntTecnicoSTART = New System.Windows.Forms.Button()
        Me.lblIntTecnicoPIL = New System.Windows.Forms.Label()
        Me.txtIntTecnicoPIL = New System.Windows.Forms.TextBox()
        Me.lblIntTecnicoCFT = New System.Windows.Forms.Label()
        Me.txtIntTecnicoCFT = New System.Windows.Forms.TextBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.btnEvento = New System.Windows.Forms.Button()
        Me.txtEventoDescrizione = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblEventoCodice = New System.Windows.Forms.Label()
        Me.cmbEventoCodice = New System.Windows.Forms.ComboBox()
        Me.optEventoDismissione = New System.Windows.Forms.RadioButton()
        Me.optEventoDisattivazione = New System.Windows.Forms.RadioButton()
        Me.optEventoFuoriServizio = New System.Windows.Forms.RadioButton()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.AllowDrop = True
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Location = New System.Drawing.Point(15, 20)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(581, 322)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.btnSospendi)
        Me.TabPage7.Controls.Add(Me.lblInMagazzinoR)
        Me.TabPage7.Controls.Add(Me.lblInMagazzino)
        Me.TabPage7.Controls.Add(Me.lblStatoInSerR)
        Me.TabPage7.Controls.Add(Me.lblStatoInSer)
        Me.TabPage7.Controls.Add(Me.lblStatoDataMessaSerR)
        Me.TabPage7.Controls.Add(Me.lblStatoDataMessaSer)
        Me.TabPage7.Controls.Add(Me.lblStatoAttR)
        Me.TabPage7.Controls.Add(Me.lblStatoAtt)
        Me.TabPage7.Controls.Add(Me.lblStatoCenR)
        Me.TabPage7.Controls.Add(Me.lblStatoCen)
        Me.TabPage7.Controls.Add(Me.lblStatoChiGenR)
        Me.TabPage7.Controls.Add(Me.lblStatoChiGen)
        Me.TabPage7.Controls.Add(Me.lblStatoModAttR)
        Me.TabPage7.Controls.Add(Me.lblStatoModAtt)
        Me.TabPage7.Controls.Add(Me.lblStatoInfo)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(573, 296)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Visualizza Stato RT"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'btnSospendi
        '
        Me.btnSospendi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSospendi.Location = New System.Drawing.Point(333, 257)
        Me.btnSospendi.Name = "btnSospendi"
        Me.btnSospendi.Size = New System.Drawing.Size(114, 23)
        Me.btnSospendi.TabIndex = 15
        Me.btnSospendi.Text = "Sospendi Attività"
        Me.btnSospendi.UseVisualStyleBackColor = True
        '
        'lblInMagazzinoR
        '
        Me.lblInMagazzinoR.AutoSize = True
        Me.lblInMagazzinoR.Location = New System.Drawing.Point(294, 261)
        Me.lblInMagazzinoR.Name = "lblInMagazzinoR"
        Me.lblInMagazzinoR.Size = New System.Drawing.Size(19, 13)
        Me.lblInMagazzinoR.TabIndex = 14
        Me.lblInMagazzinoR.Text = "__"
        '
        'lblInMagazzino
        '
        Me.lblInMagazzino.AutoSize = True
        Me.lblInMagazzino.Location = New System.Drawing.Point(115, 262)
        Me.lblInMagazzino.Name = "lblInMagazzino"
        Me.lblInMagazzino.Size = New System.Drawing.Size(172, 13)
        Me.lblInMagazzino.TabIndex = 13
        Me.lblInMagazzino.Text = "Attività temporaneamente sospesa:"
        '
        'lblStatoInSerR
        '
        Me.lblStatoInSerR.AutoSize = True
        Me.lblStatoInSerR.Location = New System.Drawing.Point(294, 198)
        Me.lblStatoInSerR.Name = "lblStatoInSerR"
        Me.lblStatoInSerR.Size = New System.Drawing.Size(19, 13)
        Me.lblStatoInSerR.TabIndex = 12
        Me.lblStatoInSerR.Text = "__"
        '
        'lblStatoInSer
        '
        Me.lblStatoInSer.AutoSize = True
        Me.lblStatoInSer.Location = New System.Drawing.Point(115, 200)
        Me.lblStatoInSer.Name = "lblStatoInSer"
        Me.lblStatoInSer.Size = New System.Drawing.Size(59, 13)
        Me.lblStatoInSer.TabIndex = 11
        Me.lblStatoInSer.Text = "In Servizio:"
        '
        'lblStatoDataMessaSerR
        '
        Me.lblStatoDataMessaSerR.AutoSize = True
        Me.lblStatoDataMessaSerR.Location = New System.Drawing.Point(294, 231)
        Me.lblStatoDataMessaSerR.Name = "lblStatoDataMessaSerR"
        Me.lblStatoDataMessaSerR.Size = New System.Drawing.Size(19, 13)
        Me.lblStatoDataMessaSerR.TabIndex = 10
        Me.lblStatoDataMessaSerR.Text = "__"
        '
        'lblStatoDataMessaSer
        '
        Me.lblStatoDataMessaSer.AutoSize = True
        Me.lblStatoDataMessaSer.Location = New System.Drawing.Point(115, 232)
        Me.lblStatoDataMessaSer.Name = "lblStatoDataMessaSer"
        Me.lblStatoDataMessaSer.Size = New System.Drawing.Size(115, 13)
        Me.lblStatoDataMessaSer.TabIndex = 9
        Me.lblStatoDataMessaSer.Text = "Data messa in servizio:"
        '
        'lblStatoAttR
        '
        Me.lblStatoAttR.AutoSize = True
        Me.lblStatoAttR.Location = New System.Drawing.Point(294, 167)
        Me.lblStatoAttR.Name = "lblStatoAttR"
        Me.lblStatoAttR.Size = New System.Drawing.Size(19, 13)
        Me.lblStatoAttR.TabIndex = 8
        Me.lblStatoAttR.Text = "__"
        '
        'lblStatoAtt
        '
        Me.lblStatoAtt.AutoSize = True
        Me.lblStatoAtt.Location = New System.Drawing.Point(115, 167)
        Me.lblStatoAtt.Name = "lblStatoAtt"
        Me.lblStatoAtt.Size = New System.Drawing.Size(46, 13)
        Me.lblStatoAtt.TabIndex = 7
        Me.lblStatoAtt.Text = "Attivata:"
        '
        'lblStatoCenR
        '
        Me.lblStatoCenR.AutoSize = True
        Me.lblStatoCenR.Location = New System.Drawing.Point(294, 138)
        Me.lblStatoCenR.Name = "lblStatoCenR"
        Me.lblStatoCenR.Size = New System.Drawing.Size(19, 13)
        Me.lblStatoCenR.TabIndex = 6
        Me.lblStatoCenR.Text = "__"
        '
        'lblStatoCen
        '
        Me.lblStatoCen.AutoSize = True
        Me.lblStatoCen.Location = New System.Drawing.Point(115, 138)
        Me.lblStatoCen.Name = "lblStatoCen"
        Me.lblStatoCen.Size = New System.Drawing.Size(45, 13)
        Me.lblStatoCen.TabIndex = 5
        Me.lblStatoCen.Text = "Censita:"
        '
        'lblStatoChiGenR
        '
        Me.lblStatoChiGenR.AutoSize = True
        Me.lblStatoChiGenR.Location = New System.Drawing.Point(294, 108)
        Me.lblStatoChiGenR.Name = "lblStatoChiGenR"
        Me.lblStatoChiGenR.Size = New System.Drawing.Size(19, 13)
        Me.lblStatoChiGenR.TabIndex = 4
        Me.lblStatoChiGenR.Text = "__"
        '
        'lblStatoChiGen
        '
        Me.lblStatoChiGen.AutoSize = True
        Me.lblStatoChiGen.Location = New System.Drawing.Point(115, 108)
        Me.lblStatoChiGen.Name = "lblStatoChiGen"
        Me.lblStatoChiGen.Size = New System.Drawing.Size(84, 13)
        Me.lblStatoChiGen.TabIndex = 3
        Me.lblStatoChiGen.Text = "Chiavi generate:"
        '
        'lblStatoModAttR
        '
        Me.lblStatoModAttR.AutoSize = True
        Me.lblStatoModAttR.Location = New System.Drawing.Point(294, 78)
        Me.lblStatoModAttR.Name = "lblStatoModAttR"
        Me.lblStatoModAttR.Size = New System.Drawing.Size(19, 13)
        Me.lblStatoModAttR.TabIndex = 2
        Me.lblStatoModAttR.Text = "__"
        '
        'lblStatoModAtt
        '
        Me.lblStatoModAtt.AutoSize = True
        Me.lblStatoModAtt.Location = New System.Drawing.Point(115, 78)
        Me.lblStatoModAtt.Name = "lblStatoModAtt"
        Me.lblStatoModAtt.Size = New System.Drawing.Size(104, 13)
        Me.lblStatoModAtt.TabIndex = 1
        Me.lblStatoModAtt.Text = "Modalità attivazione:"
        '
        'lblStatoInfo
        '
        Me.lblStatoInfo.AutoSize = True
        Me.lblStatoInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatoInfo.Location = New System.Drawing.Point(182, 46)
        Me.lblStatoInfo.Name = "lblStatoInfo"
        Me.lblStatoInfo.Size = New System.Drawing.Size(114, 16)
        Me.lblStatoInfo.TabIndex = 0
        Me.lblStatoInfo.Text = "Elenco stati RT"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnGeneraChiave)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(573, 296)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Genera chiave"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnGeneraChiave
        '
        Me.btnGeneraChiave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnGeneraChiave.Location = New System.Drawing.Point(82, 83)
        Me.btnGeneraChiave.Name = "btnGeneraChiave"
        Me.btnGeneraChiave.Size = New System.Drawing.Size(404, 45)
        Me.btnGeneraChiave.TabIndex = 0
        Me.btnGeneraChiave.Text = "Esegui la generazione della chiave privata"
        Me.btnGeneraChiave.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnCensimento)
        Me.TabPage2.Controls.Add(Me.lblCensimentoPIL)
        Me.TabPage2.Controls.Add(Me.txtCensimentoPIL)
        Me.TabPage2.Controls.Add(Me.lblCensimentoCFT)
        Me.TabPage2.Controls.Add(Me.txtCensimentoCFT)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(573, 296)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Censimento"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnCensimento
        '
        Me.btnCensimento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnCensimento.Location = New System.Drawing.Point(84, 126)
        Me.btnCensimento.Name = "btnCensimento"
        Me.btnCensimento.Size = New System.Drawing.Size(404, 45)
        Me.btnCensimento.TabIndex = 4
        Me.btnCensimento.Text = "Esegui il Censimento"
        Me.btnCensimento.UseVisualStyleBackColor = True
        '
        'lblCensimentoPIL
        '
        Me.lblCensimentoPIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblCensimentoPIL.AutoSize = True
        Me.lblCensimentoPIL.Location = New System.Drawing.Point(142, 81)
        Me.lblCensimentoPIL.Name = "lblCensimentoPIL"
        Me.lblCensimentoPIL.Size = New System.Drawing.Size(111, 13)
        Me.lblCensimentoPIL.TabIndex = 3
        Me.lblCensimentoPIL.Text = "Partita Iva Laboratorio"
        '
        'txtCensimentoPIL
        '
        Me.txtCensimentoPIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtCensimentoPIL.Location = New System.Drawing.Point(295, 78)
        Me.txtCensimentoPIL.MaxLength = 16
        Me.txtCensimentoPIL.Name = "txtCensimentoPIL"
        Me.txtCensimentoPIL.Size = New System.Drawing.Size(139, 20)
        Me.txtCensimentoPIL.TabIndex = 2
        '
        'lblCensimentoCFT
        '
        Me.lblCensimentoCFT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblCensimentoCFT.AutoSize = True
        Me.lblCensimentoCFT.Location = New System.Drawing.Point(142, 49)
        Me.lblCensimentoCFT.Name = "lblCensimentoCFT"
        Me.lblCensimentoCFT.Size = New System.Drawing.Size(135, 13)
        Me.lblCensimentoCFT.TabIndex = 1
        Me.lblCensimentoCFT.Text = "Codice Fiscale del Tecnico"
        '
        'txtCensimentoCFT
        '
        Me.txtCensimentoCFT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtCensimentoCFT.Location = New System.Drawing.Point(295, 46)
        Me.txtCensimentoCFT.MaxLength = 16
        Me.txtCensimentoCFT.Name = "txtCensimentoCFT"
        Me.txtCensimentoCFT.Size = New System.Drawing.Size(139, 20)
        Me.txtCensimentoCFT.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.dtpAttivazioneData)
        Me.TabPage3.Controls.Add(Me.btnAttivazione)
        Me.TabPage3.Controls.Add(Me.chkAttivaRT)
        Me.TabPage3.Controls.Add(Me.lblAttivazioneCFE)
        Me.TabPage3.Controls.Add(Me.txtAttivazioneCFE)
        Me.TabPage3.Controls.Add(Me.lblAttivazionePIL)
        Me.TabPage3.Controls.Add(Me.txtAttivazionePIL)
        Me.TabPage3.Controls.Add(Me.lblAttivazioneCFT)
        Me.TabPage3.Controls.Add(Me.txtAttivazioneCFT)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(573, 296)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Attivazione"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'dtpAttivazioneData
        '
        Me.dtpAttivazioneData.Location = New System.Drawing.Point(286, 145)
        Me.dtpAttivazioneData.Name = "dtpAttivazioneData"
        Me.dtpAttivazioneData.Size = New System.Drawing.Size(186, 20)
        Me.dtpAttivazioneData.TabIndex = 13
        Me.dtpAttivazioneData.Visible = False
        '
        'btnAttivazione
        '
        Me.btnAttivazione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnAttivazione.Location = New System.Drawing.Point(82, 203)
        Me.btnAttivazione.Name = "btnAttivazione"
        Me.btnAttivazione.Size = New System.Drawing.Size(404, 45)
        Me.btnAttivazione.TabIndex = 12
        Me.btnAttivazione.Text = "Esegui Attivazione"
        Me.btnAttivazione.UseVisualStyleBackColor = True
        '
        'chkAttivaRT
        '
        Me.chkAttivaRT.AutoSize = True
        Me.chkAttivaRT.Location = New System.Drawing.Point(136, 150)
        Me.chkAttivaRT.Name = "chkAttivaRT"
        Me.chkAttivaRT.Size = New System.Drawing.Size(108, 17)
        Me.chkAttivaRT.TabIndex = 10
        Me.chkAttivaRT.Text = "Attiva Telematico"
        Me.chkAttivaRT.UseVisualStyleBackColor = True
        '
        'lblAttivazioneCFE
        '
        Me.lblAttivazioneCFE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblAttivazioneCFE.AutoSize = True
        Me.lblAttivazioneCFE.Location = New System.Drawing.Point(133, 106)
        Me.lblAttivazioneCFE.Name = "lblAttivazioneCFE"
        Me.lblAttivazioneCFE.Size = New System.Drawing.Size(126, 13)
        Me.lblAttivazioneCFE.TabIndex = 9
        Me.lblAttivazioneCFE.Text = "Codice Fiscale esercente"
        '
        'txtAttivazioneCFE
        '
        Me.txtAttivazioneCFE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtAttivazioneCFE.Location = New System.Drawing.Point(286, 103)
        Me.txtAttivazioneCFE.MaxLength = 16
        Me.txtAttivazioneCFE.Name = "txtAttivazioneCFE"
        Me.txtAttivazioneCFE.Size = New System.Drawing.Size(186, 20)
        Me.txtAttivazioneCFE.TabIndex = 8
        '
        'lblAttivazionePIL
        '
        Me.lblAttivazionePIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblAttivazionePIL.AutoSize = True
        Me.lblAttivazionePIL.Location = New System.Drawing.Point(133, 71)
        Me.lblAttivazionePIL.Name = "lblAttivazionePIL"
        Me.lblAttivazionePIL.Size = New System.Drawing.Size(111, 13)
        Me.lblAttivazionePIL.TabIndex = 7
        Me.lblAttivazionePIL.Text = "Partita Iva Laboratorio"
        '
        'txtAttivazionePIL
        '
        Me.txtAttivazionePIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtAttivazionePIL.Location = New System.Drawing.Point(286, 68)
        Me.txtAttivazionePIL.MaxLength = 16
        Me.txtAttivazionePIL.Name = "txtAttivazionePIL"
        Me.txtAttivazionePIL.Size = New System.Drawing.Size(186, 20)
        Me.txtAttivazionePIL.TabIndex = 6
        '
        'lblAttivazioneCFT
        '
        Me.lblAttivazioneCFT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblAttivazioneCFT.AutoSize = True
        Me.lblAttivazioneCFT.Location = New System.Drawing.Point(133, 39)
        Me.lblAttivazioneCFT.Name = "lblAttivazioneCFT"
        Me.lblAttivazioneCFT.Size = New System.Drawing.Size(135, 13)
        Me.lblAttivazioneCFT.TabIndex = 5
        Me.lblAttivazioneCFT.Text = "Codice Fiscale del Tecnico"
        '
        'txtAttivazioneCFT
        '
        Me.txtAttivazioneCFT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtAttivazioneCFT.Location = New System.Drawing.Point(286, 36)
        Me.txtAttivazioneCFT.MaxLength = 16
        Me.txtAttivazioneCFT.Name = "txtAttivazioneCFT"
        Me.txtAttivazioneCFT.Size = New System.Drawing.Size(186, 20)
        Me.txtAttivazioneCFT.TabIndex = 4
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnServizio)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(573, 296)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "In Servizio"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnServizio
        '
        Me.btnServizio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnServizio.Location = New System.Drawing.Point(79, 85)
        Me.btnServizio.Name = "btnServizio"
        Me.btnServizio.Size = New System.Drawing.Size(404, 45)
        Me.btnServizio.TabIndex = 1
        Me.btnServizio.Text = "Esegui la procedura di messa in servizio"
        Me.btnServizio.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.lblIntTecnicoNote)
        Me.TabPage5.Controls.Add(Me.txtIntTecnicoNote)
        Me.TabPage5.Controls.Add(Me.lblIntTecnicoCIT)
        Me.TabPage5.Controls.Add(Me.cbxIntTecnicoCIT)
        Me.TabPage5.Controls.Add(Me.btnIntTecnicoEND)
        Me.TabPage5.Controls.Add(Me.btnIntTecnicoSTART)
        Me.TabPage5.Controls.Add(Me.lblIntTecnicoPIL)
        Me.TabPage5.Controls.Add(Me.txtIntTecnicoPIL)
        Me.TabPage5.Controls.Add(Me.lblIntTecnicoCFT)
        Me.TabPage5.Controls.Add(Me.txtIntTecnicoCFT)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(573, 296)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Intervento Tecnico"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'lblIntTecnicoNote
        '
        Me.lblIntTecnicoNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntTecnicoNote.AutoSize = True
        Me.lblIntTecnicoNote.Location = New System.Drawing.Point(93, 175)
        Me.lblIntTecnicoNote.Name = "lblIntTecnicoNote"
        Me.lblIntTecnicoNote.Size = New System.Drawing.Size(30, 13)
        Me.lblIntTecnicoNote.TabIndex = 17
        Me.lblIntTecnicoNote.Text = "Note"
        '
        'txtIntTecnicoNote
        '
        Me.txtIntTecnicoNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtIntTecnicoNote.Location = New System.Drawing.Point(246, 172)
        Me.txtIntTecnicoNote.MaxLength = 1000
        Me.txtIntTecnicoNote.Name = "txtIntTecnicoNote"
        Me.txtIntTecnicoNote.Size = New System.Drawing.Size(238, 20)
        Me.txtIntTecnicoNote.TabIndex = 16
        '
        'lblIntTecnicoCIT
        '
        Me.lblIntTecnicoCIT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntTecnicoCIT.AutoSize = True
        Me.lblIntTecnicoCIT.Location = New System.Drawing.Point(93, 140)
        Me.lblIntTecnicoCIT.Name = "lblIntTecnicoCIT"
        Me.lblIntTecnicoCIT.Size = New System.Drawing.Size(116, 13)
        Me.lblIntTecnicoCIT.TabIndex = 15
        Me.lblIntTecnicoCIT.Text = "Tipo intervento tecnico"
        '
        'cbxIntTecnicoCIT
        '
        Me.cbxIntTecnicoCIT.FormattingEnabled = True
        Me.cbxIntTecnicoCIT.Items.AddRange(New Object() {"1. Manutenzione", "2. Sostituzione memoria di dettaglio", "3. Verifica periodica positiva", "4. Verifica periodica negativa", "5. Verifica periodica ritiro apparecchio", "6. Altro"})
        Me.cbxIntTecnicoCIT.Location = New System.Drawing.Point(246, 136)
        Me.cbxIntTecnicoCIT.Name = "cbxIntTecnicoCIT"
        Me.cbxIntTecnicoCIT.Size = New System.Drawing.Size(238, 21)
        Me.cbxIntTecnicoCIT.TabIndex = 14
        Me.cbxIntTecnicoCIT.Text = "Selezionare una voce"
        '
        'btnIntTecnicoEND
        '
        Me.btnIntTecnicoEND.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnIntTecnicoEND.Location = New System.Drawing.Point(96, 215)
        Me.btnIntTecnicoEND.Name = "btnIntTecnicoEND"
        Me.btnIntTecnicoEND.Size = New System.Drawing.Size(388, 45)
        Me.btnIntTecnicoEND.TabIndex = 13
        Me.btnIntTecnicoEND.Text = "Fine procedura di verifica"
        Me.btnIntTecnicoEND.UseVisualStyleBackColor = True
        '
        'btnIntTecnicoSTART
        '
        Me.btnIntTecnicoSTART.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnIntTecnicoSTART.Location = New System.Drawing.Point(96, 15)
        Me.btnIntTecnicoSTART.Name = "btnIntTecnicoSTART"
        Me.btnIntTecnicoSTART.Size = New System.Drawing.Size(388, 45)
        Me.btnIntTecnicoSTART.TabIndex = 12
        Me.btnIntTecnicoSTART.Text = "Inizio procedura di verifica"
        Me.btnIntTecnicoSTART.UseVisualStyleBackColor = True
        '
        'lblIntTecnicoPIL
        '
        Me.lblIntTecnicoPIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntTecnicoPIL.AutoSize = True
        Me.lblIntTecnicoPIL.Location = New System.Drawing.Point(93, 105)
        Me.lblIntTecnicoPIL.Name = "lblIntTecnicoPIL"
        Me.lblIntTecnicoPIL.Size = New System.Drawing.Size(111, 13)
        Me.lblIntTecnicoPIL.TabIndex = 11
        Me.lblIntTecnicoPIL.Text = "Partita Iva Laboratorio"
        '
        'txtIntTecnicoPIL
        '
        Me.txtIntTecnicoPIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtIntTecnicoPIL.Location = New System.Drawing.Point(246, 102)
        Me.txtIntTecnicoPIL.MaxLength = 16
        Me.txtIntTecnicoPIL.Name = "txtIntTecnicoPIL"
        Me.txtIntTecnicoPIL.Size = New System.Drawing.Size(238, 20)
        Me.txtIntTecnicoPIL.TabIndex = 10
        '
        'lblIntTecnicoCFT
        '
        Me.lblIntTecnicoCFT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntTecnicoCFT.AutoSize = True
        Me.lblIntTecnicoCFT.Location = New System.Drawing.Point(93, 73)
        Me.lblIntTecnicoCFT.Name = "lblIntTecnicoCFT"
        Me.lblIntTecnicoCFT.Size = New System.Drawing.Size(135, 13)
        Me.lblIntTecnicoCFT.TabIndex = 9
        Me.lblIntTecnicoCFT.Text = "Codice Fiscale del Tecnico"
        '
        'txtIntTecnicoCFT
        '
        Me.txtIntTecnicoCFT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtIntTecnicoCFT.Location = New System.Drawing.Point(246, 70)
        Me.txtIntTecnicoCFT.MaxLength = 16
        Me.txtIntTecnicoCFT.Name = "txtIntTecnicoCFT"
        Me.txtIntTecnicoCFT.Size = New System.Drawing.Size(238, 20)
        Me.txtIntTecnicoCFT.TabIndex = 8
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.btnEvento)
        Me.TabPage6.Controls.Add(Me.txtEventoDescrizione)
        Me.TabPage6.Controls.Add(Me.Label1)
        Me.TabPage6.Controls.Add(Me.lblEventoCodice)
        Me.TabPage6.Controls.Add(Me.cmbEventoCodice)
        Me.TabPage6.Controls.Add(Me.optEventoDismissione)
        Me.TabPage6.Controls.Add(Me.optEventoDisattivazione)
        Me.TabPage6.Controls.Add(Me.optEventoFuoriServizio)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(573, 296)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Evento"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'btnEvento
        '
        Me.btnEvento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnEvento.Location = New System.Drawing.Point(57, 206)
        Me.btnEvento.Name = "btnEvento"
        Me.btnEvento.Size = New System.Drawing.Size(404, 45)
        Me.btnEvento.TabIndex = 7
        Me.btnEvento.Text = "Registra Evento"
        Me.btnEvento.UseVisualStyleBackColor = True
        '
        'txtEventoDescrizione
        '
        Me.txtEventoDescrizione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtEventoDescrizione.Location = New System.Drawing.Point(196, 146)
        Me.txtEventoDescrizione.MaxLength = 50
        Me.txtEventoDescrizione.Name = "txtEventoDescrizione"
        Me.txtEventoDescrizione.Size = New System.Drawing.Size(261, 20)
        Me.txtEventoDescrizione.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(54, 153)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Descrizione"
        '
        'lblEventoCodice
        '
        Me.lblEventoCodice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEventoCodice.AutoSize = True
        Me.lblEventoCodice.Location = New System.Drawing.Point(54, 106)
        Me.lblEventoCodice.Name = "lblEventoCodice"
        Me.lblEventoCodice.Size = New System.Drawing.Size(136, 13)
        Me.lblEventoCodice.TabIndex = 4
        Me.lblEventoCodice.Text = "Selezionare il tipo di evento"
        '
        'cmbEventoCodice
        '
        Me.cmbEventoCodice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmbEventoCodice.FormattingEnabled = True
        Me.cmbEventoCodice.Location = New System.Drawing.Point(196, 103)
        Me.cmbEventoCodice.Name = "cmbEventoCodice"
        Me.cmbEventoCodice.Size = New System.Drawing.Size(261, 21)
        Me.cmbEventoCodice.TabIndex = 3
        '
        'optEventoDismissione
        '
        Me.optEventoDismissione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEventoDismissione.AutoSize = True
        Me.optEventoDismissione.Location = New System.Drawing.Point(377, 45)
        Me.optEventoDismissione.Name = "optEventoDismissione"
        Me.optEventoDismissione.Size = New System.Drawing.Size(80, 17)
        Me.optEventoDismissione.TabIndex = 2
        Me.optEventoDismissione.Tag = "3"
        Me.optEventoDismissione.Text = "Dismissione"
        Me.optEventoDismissione.UseVisualStyleBackColor = True
        '
        'optEventoDisattivazione
        '
        Me.optEventoDisattivazione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEventoDisattivazione.AutoSize = True
        Me.optEventoDisattivazione.Location = New System.Drawing.Point(210, 45)
        Me.optEventoDisattivazione.Name = "optEventoDisattivazione"
        Me.optEventoDisattivazione.Size = New System.Drawing.Size(91, 17)
        Me.optEventoDisattivazione.TabIndex = 1
        Me.optEventoDisattivazione.Tag = "2"
        Me.optEventoDisattivazione.Text = "Disattivazione"
        Me.optEventoDisattivazione.UseVisualStyleBackColor = True
        '
        'optEventoFuoriServizio
        '
        Me.optEventoFuoriServizio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEventoFuoriServizio.AutoSize = True
        Me.optEventoFuoriServizio.Checked = True
        Me.optEventoFuoriServizio.Location = New System.Drawing.Point(57, 45)
        Me.optEventoFuoriServizio.Name = "optEventoFuoriServizio"
        Me.optEventoFuoriServizio.Size = New System.Drawing.Size(88, 17)
        Me.optEventoFuoriServizio.TabIndex = 0
        Me.optEventoFuoriServizio.TabStop = True
        Me.optEventoFuoriServizio.Tag = "1"
        Me.optEventoFuoriServizio.Text = "Fuori Servizio"
        Me.optEventoFuoriServizio.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(521, 348)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Chiudi"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmCEFToolsRT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(608, 394)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmCEFToolsRT"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Elenco funzioni RT"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents btnGeneraChiave As System.Windows.Forms.Button
    Friend WithEvents lblCensimentoCFT As System.Windows.Forms.Label
    Friend WithEvents txtCensimentoCFT As System.Windows.Forms.TextBox
    Friend WithEvents btnCensimento As System.Windows.Forms.Button
    Friend WithEvents lblCensimentoPIL As System.Windows.Forms.Label
    Friend WithEvents txtCensimentoPIL As System.Windows.Forms.TextBox
    Friend WithEvents lblAttivazionePIL As System.Windows.Forms.Label
    Friend WithEvents txtAttivazionePIL As System.Windows.Forms.TextBox
    Friend WithEvents lblAttivazioneCFT As System.Windows.Forms.Label
    Friend WithEvents txtAttivazioneCFT As System.Windows.Forms.TextBox
    Friend WithEvents btnAttivazione As System.Windows.Forms.Button
    Friend WithEvents chkAttivaRT As System.Windows.Forms.CheckBox
    Friend WithEvents lblAttivazioneCFE As System.Windows.Forms.Label
    Friend WithEvents txtAttivazioneCFE As System.Windows.Forms.TextBox
    Friend WithEvents dtpAttivazioneData As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnServizio As System.Windows.Forms.Button
    Friend WithEvents lblIntTecnicoNote As System.Windows.Forms.Label
    Friend WithEvents txtIntTecnicoNote As System.Windows.Forms.TextBox
    Friend WithEvents lblIntTecnicoCIT As System.Windows.Forms.Label
    Friend WithEvents cbxIntTecnicoCIT As System.Windows.Forms.ComboBox
    Friend WithEvents btnIntTecnicoEND As System.Windows.Forms.Button
    Friend WithEvents btnIntTecnicoSTART As System.Windows.Forms.Button
    Friend WithEvents lblIntTecnicoPIL As System.Windows.Forms.Label
    Friend WithEvents txtIntTecnicoPIL As System.Windows.Forms.TextBox
    Friend WithEvents lblIntTecnicoCFT As System.Windows.Forms.Label
    Friend WithEvents txtIntTecnicoCFT As System.Windows.Forms.TextBox
    Friend WithEvents lblStatoInSerR As System.Windows.Forms.Label
    Friend WithEvents lblStatoInSer As System.Windows.Forms.Label
    Friend WithEvents lblStatoDataMessaSerR As System.Windows.Forms.Label
    Friend WithEvents lblStatoDataMessaSer As System.Windows.Forms.Label
    Friend WithEvents lblStatoAttR As System.Windows.Forms.Label
    Friend WithEvents lblStatoAtt As System.Windows.Forms.Label
    Friend WithEvents lblStatoCenR As System.Windows.Forms.Label
    Friend WithEvents lblStatoCen As System.Windows.Forms.Label
    Friend WithEvents lblStatoChiGenR As System.Windows.Forms.Label
    Friend WithEvents lblStatoChiGen As System.Windows.Forms.Label
    Friend WithEvents lblStatoModAttR As System.Windows.Forms.Label
    Friend WithEvents lblStatoModAtt As System.Windows.Forms.Label
    Friend WithEvents lblStatoInfo As System.Windows.Forms.Label
    Friend WithEvents btnEvento As System.Windows.Forms.Button
    Friend WithEvents txtEventoDescrizione As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEventoCodice As System.Windows.Forms.Label
    Friend WithEvents cmbEventoCodice As System.Windows.Forms.ComboBox
    Friend WithEvents optEventoDismissione As System.Windows.Forms.RadioButton
    Friend WithEvents optEventoDisattivazione As System.Windows.Forms.RadioButton
    Friend WithEvents optEventoFuoriServizio As System.Windows.Forms.RadioButton
    Friend WithEvents lblInMagazzinoR As System.Windows.Forms.Label
    Friend WithEvents lblInMagazzino As System.Windows.Forms.Label
    Friend WithEvents btnSospendi As System.Windows.Forms.Button
End Class
