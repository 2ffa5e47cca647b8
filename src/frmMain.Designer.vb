Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuProprietà = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChiudi = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundWorkerDDE = New System.ComponentModel.BackgroundWorker()
        Me.TimerProcessaComandi = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.nudPortCOMRetry = New System.Windows.Forms.NumericUpDown()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtipPortETH2 = New iptb.IPTextBox()
        Me.optPortTypeETH2 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtipPortETH = New iptb.IPTextBox()
        Me.txtnumPortCOM = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optPortTypeETH = New System.Windows.Forms.RadioButton()
        Me.optPortTypeCOM = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtDDEServiceName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnModificaConfig = New System.Windows.Forms.Button()
        Me.lblNeedRestart = New System.Windows.Forms.Label()
        Me.btnTools = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkNoGUI = New System.Windows.Forms.CheckBox()
        Me.chkExportCorrispettivi = New System.Windows.Forms.CheckBox()
        Me.chkStampaFatturaBufferizzata = New System.Windows.Forms.CheckBox()
        Me.chkApricassettoSuOPENSF = New System.Windows.Forms.CheckBox()
        Me.chkStampaIntestazioneFattura = New System.Windows.Forms.CheckBox()
        Me.chkStampaRapportoRepartiInEOD = New System.Windows.Forms.CheckBox()
        Me.chkStampaIntestazioneSuNFIS = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cbxPagCRT = New System.Windows.Forms.ComboBox()
        Me.cbxPagBMAT = New System.Windows.Forms.ComboBox()
        Me.cbxPagCARD = New System.Windows.Forms.ComboBox()
        Me.cbxPagTICK = New System.Windows.Forms.ComboBox()
        Me.cbxPagASS = New System.Windows.Forms.ComboBox()
        Me.cbxPagCASH = New System.Windows.Forms.ComboBox()
        Me.lblTipoPagamento = New System.Windows.Forms.Label()
        Me.chkCNRPagCRT = New System.Windows.Forms.CheckBox()
        Me.txtPagCRT = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkCNRPagBMAT = New System.Windows.Forms.CheckBox()
        Me.txtPagBMAT = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkCNRPagCARD = New System.Windows.Forms.CheckBox()
        Me.txtPagCARD = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkCNRPagTICK = New System.Windows.Forms.CheckBox()
        Me.txtPagTICK = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkCNRPagASS = New System.Windows.Forms.CheckBox()
        Me.txtPagASS = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkCNRPagCASH = New System.Windows.Forms.CheckBox()
        Me.txtPagCASH = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkCEFDLLDebug = New System.Windows.Forms.CheckBox()
        Me.chkDDEDebug = New System.Windows.Forms.CheckBox()
        Me.lblNotConnected = New System.Windows.Forms.Label()
        Me.btnToolsRT = New System.Windows.Forms.Button()
        Me.TimerCambioStatoRT = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.nudFooter2Logo = New System.Windows.Forms.NumericUpDown()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtFooter2Text = New System.Windows.Forms.TextBox()
        Me.nudFooter1Logo = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtFooter1Text = New System.Windows.Forms.TextBox()
        Me.chkFooterEnable = New System.Windows.Forms.CheckBox()
        Me.chkStampaRapportoFinanziarioInEOD = New System.Windows.Forms.CheckBox()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudPortCOMRetry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnumPortCOM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.nudFooter2Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFooter1Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "ValsaTro"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProprietà, Me.mnuChiudi})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(204, 52)
        '
        'mnuProprietà
        '
        Me.mnuProprietà.Image = CType(resources.GetObject("mnuProprietà.Image"), System.Drawing.Image)
        Me.mnuProprietà.Name = "mnuProprietà"
        Me.mnuProprietà.Size = New System.Drawing.Size(203, 24)
        Me.mnuProprietà.Text = "Proprietà"
        '
        'mnuChiudi
        '
        Me.mnuChiudi.Image = CType(resources.GetObject("mnuChiudi.Image"), System.Drawing.Image)
        Me.mnuChiudi.Name = "mnuChiudi"
        Me.mnuChiudi.Size = New System.Drawing.Size(203, 24)
        Me.mnuChiudi.Text = "Chiudi programma"
        '
        'BackgroundWorkerDDE
        '
        '
        'TimerProcessaComandi
        '
        Me.TimerProcessaComandi.Enabled = True
        Me.TimerProcessaComandi.Interval = 1000
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.nudPortCOMRetry)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtipPortETH2)
        Me.GroupBox1.Controls.Add(Me.optPortTypeETH2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtipPortETH)
        Me.GroupBox1.Controls.Add(Me.txtnumPortCOM)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.optPortTypeETH)
        Me.GroupBox1.Controls.Add(Me.optPortTypeCOM)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(16, 96)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(357, 158)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Connessione"
        '
        'nudPortCOMRetry
        '
        Me.nudPortCOMRetry.Location = New System.Drawing.Point(266, 24)
        Me.nudPortCOMRetry.Margin = New System.Windows.Forms.Padding(4)
        Me.nudPortCOMRetry.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudPortCOMRetry.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPortCOMRetry.Name = "nudPortCOMRetry"
        Me.nudPortCOMRetry.Size = New System.Drawing.Size(48, 22)
        Me.nudPortCOMRetry.TabIndex = 11
        Me.nudPortCOMRetry.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(212, 27)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(57, 17)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Riprova"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(148, 108)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 17)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "IP"
        '
        'txtipPortETH2
        '
        Me.txtipPortETH2.Location = New System.Drawing.Point(179, 103)
        Me.txtipPortETH2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtipPortETH2.Name = "txtipPortETH2"
        Me.txtipPortETH2.Size = New System.Drawing.Size(171, 22)
        Me.txtipPortETH2.TabIndex = 8
        Me.txtipPortETH2.ToolTipText = ""
        '
        'optPortTypeETH2
        '
        Me.optPortTypeETH2.AutoSize = True
        Me.optPortTypeETH2.Location = New System.Drawing.Point(8, 105)
        Me.optPortTypeETH2.Margin = New System.Windows.Forms.Padding(4)
        Me.optPortTypeETH2.Name = "optPortTypeETH2"
        Me.optPortTypeETH2.Size = New System.Drawing.Size(139, 21)
        Me.optPortTypeETH2.TabIndex = 7
        Me.optPortTypeETH2.TabStop = True
        Me.optPortTypeETH2.Text = "Ethernet (Diretto)"
        Me.optPortTypeETH2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(148, 69)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 17)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "IP"
        '
        'txtipPortETH
        '
        Me.txtipPortETH.Location = New System.Drawing.Point(179, 64)
        Me.txtipPortETH.Margin = New System.Windows.Forms.Padding(2)
        Me.txtipPortETH.Name = "txtipPortETH"
        Me.txtipPortETH.Size = New System.Drawing.Size(171, 29)
        Me.txtipPortETH.TabIndex = 5
        Me.txtipPortETH.ToolTipText = ""
        '
        'txtnumPortCOM
        '
        Me.txtnumPortCOM.Location = New System.Drawing.Point(141, 23)
        Me.txtnumPortCOM.Margin = New System.Windows.Forms.Padding(4)
        Me.txtnumPortCOM.Name = "txtnumPortCOM"
        Me.txtnumPortCOM.Size = New System.Drawing.Size(53, 22)
        Me.txtnumPortCOM.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(92, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "COM"
        '
        'optPortTypeETH
        '
        Me.optPortTypeETH.AutoSize = True
        Me.optPortTypeETH.Location = New System.Drawing.Point(8, 64)
        Me.optPortTypeETH.Margin = New System.Windows.Forms.Padding(4)
        Me.optPortTypeETH.Name = "optPortTypeETH"
        Me.optPortTypeETH.Size = New System.Drawing.Size(123, 21)
        Me.optPortTypeETH.TabIndex = 1
        Me.optPortTypeETH.TabStop = True
        Me.optPortTypeETH.Text = "Ethernet (DLL)"
        Me.optPortTypeETH.UseVisualStyleBackColor = True
        '
        'optPortTypeCOM
        '
        Me.optPortTypeCOM.AutoSize = True
        Me.optPortTypeCOM.Location = New System.Drawing.Point(8, 23)
        Me.optPortTypeCOM.Margin = New System.Windows.Forms.Padding(4)
        Me.optPortTypeCOM.Name = "optPortTypeCOM"
        Me.optPortTypeCOM.Size = New System.Drawing.Size(73, 21)
        Me.optPortTypeCOM.TabIndex = 0
        Me.optPortTypeCOM.TabStop = True
        Me.optPortTypeCOM.Text = "Seriale"
        Me.optPortTypeCOM.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDDEServiceName)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(16, 266)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(357, 50)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "DDE"
        '
        'txtDDEServiceName
        '
        Me.txtDDEServiceName.Location = New System.Drawing.Point(111, 16)
        Me.txtDDEServiceName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDDEServiceName.Name = "txtDDEServiceName"
        Me.txtDDEServiceName.Size = New System.Drawing.Size(237, 22)
        Me.txtDDEServiceName.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 20)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 17)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "ServiceName"
        '
        'btnModificaConfig
        '
        Me.btnModificaConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnModificaConfig.Location = New System.Drawing.Point(16, 615)
        Me.btnModificaConfig.Margin = New System.Windows.Forms.Padding(4)
        Me.btnModificaConfig.Name = "btnModificaConfig"
        Me.btnModificaConfig.Size = New System.Drawing.Size(195, 28)
        Me.btnModificaConfig.TabIndex = 3
        Me.btnModificaConfig.Text = "Modifica configurazione"
        Me.btnModificaConfig.UseVisualStyleBackColor = True
        '
        'lblNeedRestart
        '
        Me.lblNeedRestart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNeedRestart.AutoSize = True
        Me.lblNeedRestart.ForeColor = System.Drawing.Color.Red
        Me.lblNeedRestart.Location = New System.Drawing.Point(236, 607)
        Me.lblNeedRestart.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNeedRestart.Name = "lblNeedRestart"
        Me.lblNeedRestart.Size = New System.Drawing.Size(275, 34)
        Me.lblNeedRestart.TabIndex = 4
        Me.lblNeedRestart.Text = "Necessario riavviare il programma" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per rendere attive le n" & _
            "uove configurazioni."
        Me.lblNeedRestart.Visible = False
        '
        'btnTools
        '
        Me.btnTools.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTools.Location = New System.Drawing.Point(680, 612)
        Me.btnTools.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTools.Name = "btnTools"
        Me.btnTools.Size = New System.Drawing.Size(195, 28)
        Me.btnTools.TabIndex = 5
        Me.btnTools.Text = "Strumenti..."
        Me.btnTools.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkStampaRapportoFinanziarioInEOD)
        Me.GroupBox3.Controls.Add(Me.chkNoGUI)
        Me.GroupBox3.Controls.Add(Me.chkExportCorrispettivi)
        Me.GroupBox3.Controls.Add(Me.chkStampaFatturaBufferizzata)
        Me.GroupBox3.Controls.Add(Me.chkApricassettoSuOPENSF)
        Me.GroupBox3.Controls.Add(Me.chkStampaIntestazioneFattura)
        Me.GroupBox3.Controls.Add(Me.chkStampaRapportoRepartiInEOD)
        Me.GroupBox3.Controls.Add(Me.chkStampaIntestazioneSuNFIS)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(16, 324)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(357, 251)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Varie"
        '
        'chkNoGUI
        '
        Me.chkNoGUI.AutoSize = True
        Me.chkNoGUI.Location = New System.Drawing.Point(12, 219)
        Me.chkNoGUI.Name = "chkNoGUI"
        Me.chkNoGUI.Size = New System.Drawing.Size(288, 21)
        Me.chkNoGUI.TabIndex = 8
        Me.chkNoGUI.Text = "Non visualizzare messaggi (riprova auto)"
        Me.chkNoGUI.UseVisualStyleBackColor = True
        '
        'chkExportCorrispettivi
        '
        Me.chkExportCorrispettivi.AutoSize = True
        Me.chkExportCorrispettivi.Location = New System.Drawing.Point(12, 191)
        Me.chkExportCorrispettivi.Margin = New System.Windows.Forms.Padding(4)
        Me.chkExportCorrispettivi.Name = "chkExportCorrispettivi"
        Me.chkExportCorrispettivi.Size = New System.Drawing.Size(293, 21)
        Me.chkExportCorrispettivi.TabIndex = 7
        Me.chkExportCorrispettivi.Text = "Esporta corrispettivi in chiusura (Solo RT)"
        Me.chkExportCorrispettivi.UseVisualStyleBackColor = True
        '
        'chkStampaFatturaBufferizzata
        '
        Me.chkStampaFatturaBufferizzata.AutoSize = True
        Me.chkStampaFatturaBufferizzata.Location = New System.Drawing.Point(12, 162)
        Me.chkStampaFatturaBufferizzata.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStampaFatturaBufferizzata.Name = "chkStampaFatturaBufferizzata"
        Me.chkStampaFatturaBufferizzata.Size = New System.Drawing.Size(201, 21)
        Me.chkStampaFatturaBufferizzata.TabIndex = 4
        Me.chkStampaFatturaBufferizzata.Text = "Stampa fattura bufferizzata"
        Me.chkStampaFatturaBufferizzata.UseVisualStyleBackColor = True
        '
        'chkApricassettoSuOPENSF
        '
        Me.chkApricassettoSuOPENSF.AutoSize = True
        Me.chkApricassettoSuOPENSF.Location = New System.Drawing.Point(12, 135)
        Me.chkApricassettoSuOPENSF.Margin = New System.Windows.Forms.Padding(4)
        Me.chkApricassettoSuOPENSF.Name = "chkApricassettoSuOPENSF"
        Me.chkApricassettoSuOPENSF.Size = New System.Drawing.Size(191, 21)
        Me.chkApricassettoSuOPENSF.TabIndex = 3
        Me.chkApricassettoSuOPENSF.Text = "Apri cassetto su OPENSF"
        Me.chkApricassettoSuOPENSF.UseVisualStyleBackColor = True
        '
        'chkStampaIntestazioneFattura
        '
        Me.chkStampaIntestazioneFattura.AutoSize = True
        Me.chkStampaIntestazioneFattura.Location = New System.Drawing.Point(12, 107)
        Me.chkStampaIntestazioneFattura.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStampaIntestazioneFattura.Name = "chkStampaIntestazioneFattura"
        Me.chkStampaIntestazioneFattura.Size = New System.Drawing.Size(261, 21)
        Me.chkStampaIntestazioneFattura.TabIndex = 2
        Me.chkStampaIntestazioneFattura.Text = "Stampa intestazione da MF in fattura"
        Me.chkStampaIntestazioneFattura.UseVisualStyleBackColor = True
        '
        'chkStampaRapportoRepartiInEOD
        '
        Me.chkStampaRapportoRepartiInEOD.AutoSize = True
        Me.chkStampaRapportoRepartiInEOD.Location = New System.Drawing.Point(12, 52)
        Me.chkStampaRapportoRepartiInEOD.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStampaRapportoRepartiInEOD.Name = "chkStampaRapportoRepartiInEOD"
        Me.chkStampaRapportoRepartiInEOD.Size = New System.Drawing.Size(311, 21)
        Me.chkStampaRapportoRepartiInEOD.TabIndex = 1
        Me.chkStampaRapportoRepartiInEOD.Text = "Rapporto Reparti in azzeramento giornaliero"
        Me.chkStampaRapportoRepartiInEOD.UseVisualStyleBackColor = True
        '
        'chkStampaIntestazioneSuNFIS
        '
        Me.chkStampaIntestazioneSuNFIS.AutoSize = True
        Me.chkStampaIntestazioneSuNFIS.Location = New System.Drawing.Point(12, 23)
        Me.chkStampaIntestazioneSuNFIS.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStampaIntestazioneSuNFIS.Name = "chkStampaIntestazioneSuNFIS"
        Me.chkStampaIntestazioneSuNFIS.Size = New System.Drawing.Size(311, 21)
        Me.chkStampaIntestazioneSuNFIS.TabIndex = 0
        Me.chkStampaIntestazioneSuNFIS.Text = "Stampa intestazione su scontrino non fiscale"
        Me.chkStampaIntestazioneSuNFIS.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cbxPagCRT)
        Me.GroupBox4.Controls.Add(Me.cbxPagBMAT)
        Me.GroupBox4.Controls.Add(Me.cbxPagCARD)
        Me.GroupBox4.Controls.Add(Me.cbxPagTICK)
        Me.GroupBox4.Controls.Add(Me.cbxPagASS)
        Me.GroupBox4.Controls.Add(Me.cbxPagCASH)
        Me.GroupBox4.Controls.Add(Me.lblTipoPagamento)
        Me.GroupBox4.Controls.Add(Me.chkCNRPagCRT)
        Me.GroupBox4.Controls.Add(Me.txtPagCRT)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.chkCNRPagBMAT)
        Me.GroupBox4.Controls.Add(Me.txtPagBMAT)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.chkCNRPagCARD)
        Me.GroupBox4.Controls.Add(Me.txtPagCARD)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.chkCNRPagTICK)
        Me.GroupBox4.Controls.Add(Me.txtPagTICK)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.chkCNRPagASS)
        Me.GroupBox4.Controls.Add(Me.txtPagASS)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.chkCNRPagCASH)
        Me.GroupBox4.Controls.Add(Me.txtPagCASH)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(400, 96)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Size = New System.Drawing.Size(473, 246)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Pagamenti"
        '
        'cbxPagCRT
        '
        Me.cbxPagCRT.FormattingEnabled = True
        Me.cbxPagCRT.Items.AddRange(New Object() {"0 - NON CONFIGURATO", "1 - CONTANTI", "2 - ASSEGNI", "3 - CARTA DI CREDITO", "4 - PAGAMENTO GENERICO", "5 - PAGAMENTO BUONO PASTO", "6 - SOSPESO", "7 - CREDITO", "8 - BANCOMAT", "9 - PAGAMENTO 9", "10 - PAGAMENTO 10"})
        Me.cbxPagCRT.Location = New System.Drawing.Point(241, 201)
        Me.cbxPagCRT.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxPagCRT.Name = "cbxPagCRT"
        Me.cbxPagCRT.Size = New System.Drawing.Size(223, 24)
        Me.cbxPagCRT.TabIndex = 26
        Me.cbxPagCRT.Text = "Selezionare una voce"
        '
        'cbxPagBMAT
        '
        Me.cbxPagBMAT.FormattingEnabled = True
        Me.cbxPagBMAT.Items.AddRange(New Object() {"0 - NON CONFIGURATO", "1 - CONTANTI", "2 - ASSEGNI", "3 - CARTA DI CREDITO", "4 - PAGAMENTO GENERICO", "5 - PAGAMENTO BUONO PASTO", "6 - SOSPESO", "7 - CREDITO", "8 - BANCOMAT", "9 - PAGAMENTO 9", "10 - PAGAMENTO 10"})
        Me.cbxPagBMAT.Location = New System.Drawing.Point(241, 170)
        Me.cbxPagBMAT.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxPagBMAT.Name = "cbxPagBMAT"
        Me.cbxPagBMAT.Size = New System.Drawing.Size(223, 24)
        Me.cbxPagBMAT.TabIndex = 25
        Me.cbxPagBMAT.Text = "Selezionare una voce"
        '
        'cbxPagCARD
        '
        Me.cbxPagCARD.FormattingEnabled = True
        Me.cbxPagCARD.Items.AddRange(New Object() {"0 - NON CONFIGURATO", "1 - CONTANTI", "2 - ASSEGNI", "3 - CARTA DI CREDITO", "4 - PAGAMENTO GENERICO", "5 - PAGAMENTO BUONO PASTO", "6 - SOSPESO", "7 - CREDITO", "8 - BANCOMAT", "9 - PAGAMENTO 9", "10 - PAGAMENTO 10"})
        Me.cbxPagCARD.Location = New System.Drawing.Point(243, 137)
        Me.cbxPagCARD.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxPagCARD.Name = "cbxPagCARD"
        Me.cbxPagCARD.Size = New System.Drawing.Size(223, 24)
        Me.cbxPagCARD.TabIndex = 24
        Me.cbxPagCARD.Text = "Selezionare una voce"
        '
        'cbxPagTICK
        '
        Me.cbxPagTICK.FormattingEnabled = True
        Me.cbxPagTICK.Items.AddRange(New Object() {"0 - NON CONFIGURATO", "1 - CONTANTI", "2 - ASSEGNI", "3 - CARTA DI CREDITO", "4 - PAGAMENTO GENERICO", "5 - PAGAMENTO BUONO PASTO", "6 - SOSPESO", "7 - CREDITO", "8 - BANCOMAT", "9 - PAGAMENTO 9", "10 - PAGAMENTO 10"})
        Me.cbxPagTICK.Location = New System.Drawing.Point(241, 105)
        Me.cbxPagTICK.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxPagTICK.Name = "cbxPagTICK"
        Me.cbxPagTICK.Size = New System.Drawing.Size(223, 24)
        Me.cbxPagTICK.TabIndex = 23
        Me.cbxPagTICK.Text = "Selezionare una voce"
        '
        'cbxPagASS
        '
        Me.cbxPagASS.FormattingEnabled = True
        Me.cbxPagASS.Items.AddRange(New Object() {"0 - NON CONFIGURATO", "1 - CONTANTI", "2 - ASSEGNI", "3 - CARTA DI CREDITO", "4 - PAGAMENTO GENERICO", "5 - PAGAMENTO BUONO PASTO", "6 - SOSPESO", "7 - CREDITO", "8 - BANCOMAT", "9 - PAGAMENTO 9", "10 - PAGAMENTO 10"})
        Me.cbxPagASS.Location = New System.Drawing.Point(241, 74)
        Me.cbxPagASS.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxPagASS.Name = "cbxPagASS"
        Me.cbxPagASS.Size = New System.Drawing.Size(223, 24)
        Me.cbxPagASS.TabIndex = 22
        Me.cbxPagASS.Text = "Selezionare una voce"
        '
        'cbxPagCASH
        '
        Me.cbxPagCASH.FormattingEnabled = True
        Me.cbxPagCASH.Items.AddRange(New Object() {"0 - NON CONFIGURATO", "1 - CONTANTI", "2 - ASSEGNI", "3 - CARTA DI CREDITO", "4 - PAGAMENTO GENERICO", "5 - PAGAMENTO BUONO PASTO", "6 - SOSPESO", "7 - CREDITO", "8 - BANCOMAT", "9 - PAGAMENTO 9", "10 - PAGAMENTO 10"})
        Me.cbxPagCASH.Location = New System.Drawing.Point(241, 42)
        Me.cbxPagCASH.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxPagCASH.Name = "cbxPagCASH"
        Me.cbxPagCASH.Size = New System.Drawing.Size(223, 24)
        Me.cbxPagCASH.TabIndex = 21
        Me.cbxPagCASH.Text = "Selezionare una voce"
        '
        'lblTipoPagamento
        '
        Me.lblTipoPagamento.AutoSize = True
        Me.lblTipoPagamento.Location = New System.Drawing.Point(244, 22)
        Me.lblTipoPagamento.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipoPagamento.Name = "lblTipoPagamento"
        Me.lblTipoPagamento.Size = New System.Drawing.Size(99, 17)
        Me.lblTipoPagamento.TabIndex = 20
        Me.lblTipoPagamento.Text = "PagamentoRT"
        '
        'chkCNRPagCRT
        '
        Me.chkCNRPagCRT.AutoSize = True
        Me.chkCNRPagCRT.Location = New System.Drawing.Point(257, 204)
        Me.chkCNRPagCRT.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCNRPagCRT.Name = "chkCNRPagCRT"
        Me.chkCNRPagCRT.Size = New System.Drawing.Size(18, 17)
        Me.chkCNRPagCRT.TabIndex = 19
        Me.chkCNRPagCRT.UseVisualStyleBackColor = True
        '
        'txtPagCRT
        '
        Me.txtPagCRT.Location = New System.Drawing.Point(80, 202)
        Me.txtPagCRT.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPagCRT.Name = "txtPagCRT"
        Me.txtPagCRT.Size = New System.Drawing.Size(152, 22)
        Me.txtPagCRT.TabIndex = 18
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 206)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 17)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "CRT"
        '
        'chkCNRPagBMAT
        '
        Me.chkCNRPagBMAT.AutoSize = True
        Me.chkCNRPagBMAT.Location = New System.Drawing.Point(257, 172)
        Me.chkCNRPagBMAT.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCNRPagBMAT.Name = "chkCNRPagBMAT"
        Me.chkCNRPagBMAT.Size = New System.Drawing.Size(18, 17)
        Me.chkCNRPagBMAT.TabIndex = 16
        Me.chkCNRPagBMAT.UseVisualStyleBackColor = True
        '
        'txtPagBMAT
        '
        Me.txtPagBMAT.Location = New System.Drawing.Point(80, 170)
        Me.txtPagBMAT.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPagBMAT.Name = "txtPagBMAT"
        Me.txtPagBMAT.Size = New System.Drawing.Size(152, 22)
        Me.txtPagBMAT.TabIndex = 15
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 174)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 17)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "BMAT"
        '
        'chkCNRPagCARD
        '
        Me.chkCNRPagCARD.AutoSize = True
        Me.chkCNRPagCARD.Location = New System.Drawing.Point(257, 140)
        Me.chkCNRPagCARD.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCNRPagCARD.Name = "chkCNRPagCARD"
        Me.chkCNRPagCARD.Size = New System.Drawing.Size(18, 17)
        Me.chkCNRPagCARD.TabIndex = 13
        Me.chkCNRPagCARD.UseVisualStyleBackColor = True
        '
        'txtPagCARD
        '
        Me.txtPagCARD.Location = New System.Drawing.Point(80, 138)
        Me.txtPagCARD.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPagCARD.Name = "txtPagCARD"
        Me.txtPagCARD.Size = New System.Drawing.Size(152, 22)
        Me.txtPagCARD.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 142)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 17)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "CARD"
        '
        'chkCNRPagTICK
        '
        Me.chkCNRPagTICK.AutoSize = True
        Me.chkCNRPagTICK.Location = New System.Drawing.Point(257, 108)
        Me.chkCNRPagTICK.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCNRPagTICK.Name = "chkCNRPagTICK"
        Me.chkCNRPagTICK.Size = New System.Drawing.Size(18, 17)
        Me.chkCNRPagTICK.TabIndex = 10
        Me.chkCNRPagTICK.UseVisualStyleBackColor = True
        '
        'txtPagTICK
        '
        Me.txtPagTICK.Location = New System.Drawing.Point(80, 106)
        Me.txtPagTICK.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPagTICK.Name = "txtPagTICK"
        Me.txtPagTICK.Size = New System.Drawing.Size(152, 22)
        Me.txtPagTICK.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 110)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 17)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "TICK"
        '
        'chkCNRPagASS
        '
        Me.chkCNRPagASS.AutoSize = True
        Me.chkCNRPagASS.Location = New System.Drawing.Point(257, 76)
        Me.chkCNRPagASS.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCNRPagASS.Name = "chkCNRPagASS"
        Me.chkCNRPagASS.Size = New System.Drawing.Size(18, 17)
        Me.chkCNRPagASS.TabIndex = 7
        Me.chkCNRPagASS.UseVisualStyleBackColor = True
        '
        'txtPagASS
        '
        Me.txtPagASS.Location = New System.Drawing.Point(80, 74)
        Me.txtPagASS.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPagASS.Name = "txtPagASS"
        Me.txtPagASS.Size = New System.Drawing.Size(152, 22)
        Me.txtPagASS.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 78)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 17)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "ASS"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(77, 22)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 17)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Descrizione"
        '
        'chkCNRPagCASH
        '
        Me.chkCNRPagCASH.AutoSize = True
        Me.chkCNRPagCASH.Location = New System.Drawing.Point(257, 44)
        Me.chkCNRPagCASH.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCNRPagCASH.Name = "chkCNRPagCASH"
        Me.chkCNRPagCASH.Size = New System.Drawing.Size(18, 17)
        Me.chkCNRPagCASH.TabIndex = 2
        Me.chkCNRPagCASH.UseVisualStyleBackColor = True
        '
        'txtPagCASH
        '
        Me.txtPagCASH.Location = New System.Drawing.Point(80, 42)
        Me.txtPagCASH.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPagCASH.Name = "txtPagCASH"
        Me.txtPagCASH.Size = New System.Drawing.Size(152, 22)
        Me.txtPagCASH.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 46)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 17)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "CASH"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(883, 89)
        Me.Panel1.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(177, 27)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(340, 34)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "via Esempio, 1 - 00100 Città (XX)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "tel. 000 00.00.00"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(177, 11)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(118, 17)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "NEGOZIO ESEMPIO srl"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(177, 59)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(99, 17)
        Me.LinkLabel1.TabIndex = 12
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.negozio.example"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 11)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(139, 64)
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkCEFDLLDebug)
        Me.GroupBox5.Controls.Add(Me.chkDDEDebug)
        Me.GroupBox5.Enabled = False
        Me.GroupBox5.Location = New System.Drawing.Point(400, 435)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Size = New System.Drawing.Size(473, 76)
        Me.GroupBox5.TabIndex = 12
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Debug"
        '
        'chkCEFDLLDebug
        '
        Me.chkCEFDLLDebug.AutoSize = True
        Me.chkCEFDLLDebug.Location = New System.Drawing.Point(12, 48)
        Me.chkCEFDLLDebug.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCEFDLLDebug.Name = "chkCEFDLLDebug"
        Me.chkCEFDLLDebug.Size = New System.Drawing.Size(298, 21)
        Me.chkCEFDLLDebug.TabIndex = 1
        Me.chkCEFDLLDebug.Text = "Debug comandi CEFDLL (cefdll_debug.txt)"
        Me.chkCEFDLLDebug.UseVisualStyleBackColor = True
        '
        'chkDDEDebug
        '
        Me.chkDDEDebug.AutoSize = True
        Me.chkDDEDebug.Location = New System.Drawing.Point(12, 23)
        Me.chkDDEDebug.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDDEDebug.Name = "chkDDEDebug"
        Me.chkDDEDebug.Size = New System.Drawing.Size(266, 21)
        Me.chkDDEDebug.TabIndex = 0
        Me.chkDDEDebug.Text = "Debug comandi DDE (dde_debug.txt)"
        Me.chkDDEDebug.UseVisualStyleBackColor = True
        '
        'lblNotConnected
        '
        Me.lblNotConnected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNotConnected.AutoSize = True
        Me.lblNotConnected.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotConnected.ForeColor = System.Drawing.Color.Red
        Me.lblNotConnected.Location = New System.Drawing.Point(557, 546)
        Me.lblNotConnected.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNotConnected.Name = "lblNotConnected"
        Me.lblNotConnected.Size = New System.Drawing.Size(301, 29)
        Me.lblNotConnected.TabIndex = 13
        Me.lblNotConnected.Text = "Connessione non avvenuta"
        Me.lblNotConnected.Visible = False
        '
        'btnToolsRT
        '
        Me.btnToolsRT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnToolsRT.Location = New System.Drawing.Point(679, 576)
        Me.btnToolsRT.Margin = New System.Windows.Forms.Padding(4)
        Me.btnToolsRT.Name = "btnToolsRT"
        Me.btnToolsRT.Size = New System.Drawing.Size(195, 28)
        Me.btnToolsRT.TabIndex = 14
        Me.btnToolsRT.Text = "Strumenti RT..."
        Me.btnToolsRT.UseVisualStyleBackColor = True
        '
        'TimerCambioStatoRT
        '
        Me.TimerCambioStatoRT.Interval = 60000
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.nudFooter2Logo)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.txtFooter2Text)
        Me.GroupBox6.Controls.Add(Me.nudFooter1Logo)
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.txtFooter1Text)
        Me.GroupBox6.Controls.Add(Me.chkFooterEnable)
        Me.GroupBox6.Enabled = False
        Me.GroupBox6.Location = New System.Drawing.Point(400, 347)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(473, 90)
        Me.GroupBox6.TabIndex = 15
        Me.GroupBox6.TabStop = False
        '
        'nudFooter2Logo
        '
        Me.nudFooter2Logo.Location = New System.Drawing.Point(175, 55)
        Me.nudFooter2Logo.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.nudFooter2Logo.Name = "nudFooter2Logo"
        Me.nudFooter2Logo.Size = New System.Drawing.Size(57, 22)
        Me.nudFooter2Logo.TabIndex = 8
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(238, 58)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(44, 17)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Testo"
        '
        'txtFooter2Text
        '
        Me.txtFooter2Text.Location = New System.Drawing.Point(288, 55)
        Me.txtFooter2Text.MaxLength = 32
        Me.txtFooter2Text.Name = "txtFooter2Text"
        Me.txtFooter2Text.Size = New System.Drawing.Size(176, 22)
        Me.txtFooter2Text.TabIndex = 6
        '
        'nudFooter1Logo
        '
        Me.nudFooter1Logo.Location = New System.Drawing.Point(175, 26)
        Me.nudFooter1Logo.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.nudFooter1Logo.Name = "nudFooter1Logo"
        Me.nudFooter1Logo.Size = New System.Drawing.Size(57, 22)
        Me.nudFooter1Logo.TabIndex = 5
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(238, 29)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(44, 17)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Testo"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 58)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(160, 17)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Riga 2 - Logo (0=Testo)"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 29)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(160, 17)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Riga 1 - Logo (0=Testo)"
        '
        'txtFooter1Text
        '
        Me.txtFooter1Text.Location = New System.Drawing.Point(288, 26)
        Me.txtFooter1Text.MaxLength = 32
        Me.txtFooter1Text.Name = "txtFooter1Text"
        Me.txtFooter1Text.Size = New System.Drawing.Size(176, 22)
        Me.txtFooter1Text.TabIndex = 1
        '
        'chkFooterEnable
        '
        Me.chkFooterEnable.AutoSize = True
        Me.chkFooterEnable.Location = New System.Drawing.Point(11, 0)
        Me.chkFooterEnable.Name = "chkFooterEnable"
        Me.chkFooterEnable.Size = New System.Drawing.Size(179, 21)
        Me.chkFooterEnable.TabIndex = 0
        Me.chkFooterEnable.Text = "Stampa piede scontrino"
        Me.chkFooterEnable.UseVisualStyleBackColor = True
        '
        'chkStampaRapportoFinanziarioInEOD
        '
        Me.chkStampaRapportoFinanziarioInEOD.AutoSize = True
        Me.chkStampaRapportoFinanziarioInEOD.Location = New System.Drawing.Point(11, 78)
        Me.chkStampaRapportoFinanziarioInEOD.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStampaRapportoFinanziarioInEOD.Name = "chkStampaRapportoFinanziarioInEOD"
        Me.chkStampaRapportoFinanziarioInEOD.Size = New System.Drawing.Size(334, 21)
        Me.chkStampaRapportoFinanziarioInEOD.TabIndex = 9
        Me.chkStampaRapportoFinanziarioInEOD.Text = "Rapporto Finanziario in azzeramento giornaliero"
        Me.chkStampaRapportoFinanziarioInEOD.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(883, 650)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.btnToolsRT)
        Me.Controls.Add(Me.lblNotConnected)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnTools)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblNeedRestart)
        Me.Controls.Add(Me.btnModificaConfig)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ValsaTro"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudPortCOMRetry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnumPortCOM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.nudFooter2Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFooter1Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
