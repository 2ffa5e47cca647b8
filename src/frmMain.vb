Imports NDde.Client
Imports NDde.Server
Imports System.Resources
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets handler methods attach to their events through Handles
    ''' clauses, and reassigning one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuProprietà As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChiudi As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A BackgroundWorker's DoWork runs on a thread-pool thread, so code running there must not
    ''' touch these controls directly; ProgressChanged and RunWorkerCompleted are raised back on the
    ''' thread that called RunWorkerAsync.
    ''' </summary>
    Friend WithEvents BackgroundWorkerDDE As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may read and update
    ''' controls directly, but a long-running Tick handler blocks the form.
    ''' </summary>
    Friend WithEvents TimerProcessaComandi As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optPortTypeETH As System.Windows.Forms.RadioButton
    Friend WithEvents optPortTypeCOM As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtipPortETH As iptb.IPTextBox
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so copying it into an Integer field such as PortCOM needs
    ''' a conversion that rounds any fractional part.
    ''' </summary>
    Friend WithEvents txtnumPortCOM As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDDEServiceName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnModificaConfig As System.Windows.Forms.Button
    Friend WithEvents lblNeedRestart As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared with the short type name Button, which resolves only through a project-level import
    ''' because this file imports no System.Windows.Forms namespace.
    ''' </summary>
    Friend WithEvents btnTools As Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkStampaIntestazioneSuNFIS As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkCNRPagCASH As System.Windows.Forms.CheckBox
    Friend WithEvents txtPagCASH As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkCNRPagCRT As System.Windows.Forms.CheckBox
    Friend WithEvents txtPagCRT As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkCNRPagBMAT As System.Windows.Forms.CheckBox
    Friend WithEvents txtPagBMAT As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkCNRPagCARD As System.Windows.Forms.CheckBox
    Friend WithEvents txtPagCARD As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkCNRPagTICK As System.Windows.Forms.CheckBox
    Friend WithEvents txtPagTICK As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkCNRPagASS As System.Windows.Forms.CheckBox
    Friend WithEvents txtPagASS As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkStampaRapportoRepartiInEOD As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCEFDLLDebug As System.Windows.Forms.CheckBox
    Friend WithEvents chkDDEDebug As System.Windows.Forms.CheckBox
    Friend WithEvents chkStampaIntestazioneFattura As System.Windows.Forms.CheckBox
    Friend WithEvents lblNotConnected As System.Windows.Forms.Label
    Friend WithEvents chkApricassettoSuOPENSF As System.Windows.Forms.CheckBox
    Friend WithEvents chkStampaFatturaBufferizzata As System.Windows.Forms.CheckBox
    Friend WithEvents btnToolsRT As System.Windows.Forms.Button
    ''' <summary>
    ''' A second Windows Forms Timer, independent of TimerProcessaComandi; each one ticks only while
    ''' its own Enabled property is True.
    ''' </summary>
    Friend WithEvents TimerCambioStatoRT As System.Windows.Forms.Timer
    Friend WithEvents lblTipoPagamento As System.Windows.Forms.Label
    Friend WithEvents cbxPagCASH As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPagCRT As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPagBMAT As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPagCARD As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPagTICK As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPagASS As System.Windows.Forms.ComboBox
    Friend WithEvents chkExportCorrispettivi As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtipPortETH2 As iptb.IPTextBox
    Friend WithEvents optPortTypeETH2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents nudFooter2Logo As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtFooter2Text As System.Windows.Forms.TextBox
    Friend WithEvents nudFooter1Logo As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtFooter1Text As System.Windows.Forms.TextBox
    Friend WithEvents chkFooterEnable As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoGUI As System.Windows.Forms.CheckBox
    Friend WithEvents nudPortCOMRetry As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkStampaRapportoFinanziarioInEOD As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Holds Nothing until some code assigns it, so any use before that assignment throws a
    ''' NullReferenceException.
    ''' </summary>
    Private ini As IniFile

    ''' <summary>
    ''' These String fields start as Nothing, not as an empty string, until a value is assigned.
    ''' </summary>
    Private DDEServiceName As String
    Private PortType As String
    ''' <summary>
    ''' PortCOM and PortCOMRetry start at 0 until a value is assigned.
    ''' </summary>
    Private PortCOM As Integer
    Private PortCOMRetry As Integer
    Private PortIP As String
    Private PortIP2 As String
    Private PagCASH As String
    Private PagASS As String
    Private PagTICK As String
    Private PagCARD As String
    Private PagBMAT As String
    Private PagCRT As String
    ''' <summary>
    ''' Each of these Boolean flags starts as False, and each pairs by name with one of the Pag
    ''' String fields above.
    ''' </summary>
    Private bPagCASH_CNR As Boolean
    Private bPagASS_CNR As Boolean
    Private bPagTICK_CNR As Boolean
    Private bPagCARD_CNR As Boolean
    Private bPagBMAT_CNR As Boolean
    Private bPagCRT_CNR As Boolean
    ''' <summary>
    ''' These Integer fields start at 0, so an unassigned value cannot be told apart from a stored
    ''' 0.
    ''' </summary>
    Private iRTPagCASH As Integer
    Private iRTPagASS As Integer
    Private iRTPagTICK As Integer
    Private iRTPagCARD As Integer
    Private iRTPagBMAT As Integer
    Private iRTPagCRT As Integer
    Private bDDEDebug As Boolean
    ''' <summary>
    ''' Created by their field initializers, so both lists start empty rather than Nothing before
    ''' the constructor body runs.
    ''' </summary>
    Private lReso As New List(Of String)
    Private lResoCmd As New List(Of String)
    Private iTotReso As Integer
    ''' <summary>
    ''' Public and writable from outside the form, starting False.
    ''' </summary>
    Public bCheckPassaggioRT As Boolean = False
    Private dllVer As String
    Private MF As String
    Private bNFIS As Boolean
    Private bFATT As Boolean
    Private bSBT As Boolean
    ''' <summary>
    ''' The only Boolean field here that starts True; every other Boolean field starts False.
    ''' </summary>
    Private bFirstPagamentoRT As Boolean = True
    Private iLastDpt As Integer
    ''' <summary>
    ''' Starting at -1 separates this field from iLastDpt, which starts at the Integer default of 0.
    ''' </summary>
    Private iLastIva As Integer = -1
    ''' <summary>
    ''' Public, so code outside the form can read or set it; it starts False.
    ''' </summary>
    Public NoGUI As Boolean
    Private bFooterEnable As Boolean
    Private iFooter1Logo As Integer
    Private sFooter1Text As String
    Private iFooter2Logo As Integer
    Private sFooter2Text As String

    ''' <summary>
    ''' Field initializers such as lReso and lResoCmd have already run when this body starts; the
    ''' WithEvents control fields stay Nothing until InitializeComponent creates them and attaches
    ''' their handlers.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed objects are
            ' left alone; the null check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal releases the form's window handle and its child controls, and it runs
            ' on both the disposing and the finalizing path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
