Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

''' <summary>The tests share the printer's port and the program's UI thread, so they run one at a time.</summary>
<CollectionDefinition("printer", DisableParallelization:=True)>
Public Class PrinterCollection
End Class

''' <summary>
''' Starts the tests behind the registration check: the printer stand-in in this process, and the
''' state that frmMain_Load builds before that check, on one UI thread where the program's default
''' forms live.
''' </summary>
Friend Module Rt
    Private ReadOnly Started As New ManualResetEventSlim
    Private AppLoop As SynchronizationContext
    Private UiThread As Thread
    Private DdeStarted As Boolean
    Friend Printer As FiscalPrinter
    Friend ReadOnly Dir As String = ValsaTro.My.MyProject.Application.Info.DirectoryPath
    Friend ReadOnly Journal As String = Path.Combine(Dir, "journal.txt")

    ''' <summary>Runs action on the UI thread, in the application's message loop, and waits for it.</summary>
    Sub Ui(ByVal action As Action)
        If Thread.CurrentThread Is UiThread Then
            action()
            Return
        End If
        SyncLock Started
            If UiThread Is Nothing Then
                UiThread = New Thread(Sub()
                                          Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
                                          AppLoop = New WindowsFormsSynchronizationContext()
                                          SynchronizationContext.SetSynchronizationContext(AppLoop)
                                          Started.Set()
                                          Application.Run()
                                      End Sub)
                UiThread.SetApartmentState(ApartmentState.STA)
                UiThread.IsBackground = True
                UiThread.Start()
                Started.Wait()
            End If
        End SyncLock
        Dim err As Exception = Nothing
        Dim done As New ManualResetEventSlim
        AppLoop.Post(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             err = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub, Nothing)
        If Not done.Wait(240000) Then Throw New TimeoutException()
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    Function Main() As ValsaTro.frmMain
        Return ValsaTro.My.MyProject.Forms.frmMain
    End Function

    Function Forms() As ValsaTro.My.MyProject.MyForms
        Return ValsaTro.My.MyProject.Forms
    End Function

    Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    Function Member(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>
    ''' A new printer stand-in, and frmMain as Load leaves it before the registration check: the
    ''' settings of an empty ValsaTro.ini but PortType ETH2 at 127.0.0.1, connected, ID read, NoGUI on.
    ''' With readState, RT_LeggiStato then runs as Load runs it after the check. The journal then
    ''' starts empty.
    ''' </summary>
    Function Start(Optional ByVal rtFlags As String = "1111", Optional ByVal pending As Integer = 0, Optional ByVal readState As Boolean = True) As ValsaTro.frmMain
        StopPrinter()
        File.Delete(Journal)
        File.Delete(Dir & "\LOG_NOGUI.TXT")
        Messages.Clear()
        Printer = New FiscalPrinter(9100, Journal, rtFlags, pending)
        Printer.Start()
        Dim f As ValsaTro.frmMain = Nothing
        Ui(Sub()
               f = Main()
               Dim load As EventHandler = CType(GetType(ValsaTro.frmMain).GetMethod("frmMain_Load", BindingFlags.NonPublic Or BindingFlags.Instance).CreateDelegate(GetType(EventHandler), f), EventHandler)
               RemoveHandler f.Load, load
               SetField(f, "ini", New ValsaTro.IniFile(Dir & "\ValsaTro.ini"))
               f.NoGUI = True
               f.chkNoGUI.Checked = True
               For Each s In {"DDEServiceName=Sidcomm95", "PortType=ETH2", "PortIP=192.168.0.1", "PortIP2=127.0.0.1"}
                   SetField(f, s.Split("="c)(0), s.Split("="c)(1))
               Next
               For Each s In {"CASH=CONTANTI=1", "ASS=ASSEGNI=2", "TICK=TICKET=5", "CARD=CARTA DI CREDITO=3", "BMAT=BANCOMAT=8", "CRT=CREDITO=7"}
                   Dim a() As String = s.Split("="c)
                   SetField(f, "Pag" & a(0), a(1))
                   SetField(f, "iRTPag" & a(0), CInt(a(2)))
                   CType(Member(f, "txtPag" & a(0)), TextBox).Text = a(1)
                   CType(Member(f, "cbxPag" & a(0)), ComboBox).SelectedIndex = CInt(a(2))
               Next
               SetField(f, "bPagCRT_CNR", True)
               f.chkCNRPagCRT.Checked = True
               f.chkStampaIntestazioneSuNFIS.Checked = True
               f.chkStampaRapportoRepartiInEOD.Checked = True
               f.chkStampaFatturaBufferizzata.Checked = True
               f.optPortTypeETH2.Checked = True
               f.txtipPortETH2.Text = "127.0.0.1"
               f.txtDDEServiceName.Text = "Sidcomm95"
               Assert.Equal(0, ValsaTro.cItalPrinter.OpenEth("127.0.0.1"))
               ValsaTro.CefDll.bUtilizzaDLL = False
               ValsaTro.CefDll.Write("1008", True)
               Dim id As String = ValsaTro.CefDll.Read()
               SetField(f, "MF", id.Substring(3, 2) & id.Substring(0, 2) & id.Substring(5))
               If readState Then f.RT_LeggiStato()
               ' The program runs with its main form minimised to the tray.
               f.WindowState = FormWindowState.Minimized
               f.Show()
               If Not DdeStarted Then
                   File.Delete(Path.Combine(Path.GetTempPath(), "Sidcomm95.dde"))
                   f.BackgroundWorkerDDE.RunWorkerAsync()
                   DdeStarted = True
               End If
           End Sub)
        Dim until As Date = Date.Now.AddSeconds(10)
        Do Until File.Exists(Path.Combine(Path.GetTempPath(), "Sidcomm95.dde")) OrElse Date.Now > until
            Thread.Sleep(50)
        Loop
        File.Delete(Journal)
        Return f
    End Function

    Sub StopPrinter()
        If Printer IsNot Nothing Then Printer.Stop()
        Printer = Nothing
    End Sub

    ''' <summary>The commands the printer got since Start, in order.</summary>
    Function Commands() As String()
        If Not File.Exists(Journal) Then Return New String() {}
        Return File.ReadAllLines(Journal)
    End Function

    ''' <summary>Pumps the UI thread's messages until done, on the UI thread.</summary>
    Sub Pump(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 60)
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until done()
            If Date.Now > until Then Throw New TimeoutException("the program did not finish")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Sends an Execute string as a point-of-sale program does, to the running DDE server, and lets
    ''' the program's timer carry it out.
    ''' </summary>
    Sub Dde(ByVal execute As String)
        Dim port As Integer = CInt(File.ReadAllText(Path.Combine(Path.GetTempPath(), "Sidcomm95.dde")))
        Using c As New TcpClient("127.0.0.1", port)
            Dim w As New StreamWriter(c.GetStream()) With {.AutoFlush = True}
            w.WriteLine(execute)
            Assert.Equal("Processed", New StreamReader(c.GetStream()).ReadLine())
        End Using
        Ui(Sub() Pump(Function() ValsaTro.Glob.codaComandi.Count() = 0 AndAlso Main().TimerProcessaComandi.Enabled))
    End Sub

    ''' <summary>
    ''' While body runs on the UI thread, a timer of the test's answers every visible form that
    ''' answer takes (it returns True), through the form's own controls.
    ''' </summary>
    Sub Answering(ByVal answer As Func(Of Form, Boolean), ByVal body As Action)
        Ui(Sub()
               Dim t As New Windows.Forms.Timer With {.Interval = 300}
               AddHandler t.Tick, Sub()
                                      For Each fm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                          If fm.Visible AndAlso answer(fm) Then Exit For
                                      Next
                                  End Sub
               t.Start()
               Try
                   body()
               Finally
                   t.Stop()
                   t.Dispose()
               End Try
           End Sub)
    End Sub

    ''' <summary>The commands were sent in this order, each starting as given, maybe with others between.</summary>
    Sub AssertSent(ByVal ParamArray prefixes As String())
        Dim cmds As String() = Commands()
        Dim i As Integer = 0
        For Each p As String In prefixes
            Do While i < cmds.Length AndAlso Not cmds(i).StartsWith(p)
                i += 1
            Loop
            Assert.True(i < cmds.Length, p & " not sent in order in: " & String.Join(" | ", cmds))
            i += 1
        Next
    End Sub

    ''' <summary>The texts of the message boxes that the tests answered.</summary>
    Friend ReadOnly Messages As New List(Of String)
    Friend Password As String = "147896"

    ''' <summary>
    ''' Opens a dialog with open and, once form() is shown, runs each step in a tick of the test's
    ''' timer, then closes it. Message boxes are answered with Yes or OK, input boxes with Password
    ''' (Cancel when it is Nothing).
    ''' </summary>
    Sub Dialog(ByVal open As Action, ByVal form As Func(Of Form), ByVal ParamArray steps As Action())
        Dim busy As Boolean = False
        Dim i As Integer = 0
        Dim failure As Exception = Nothing
        Answering(Function(fm)
                      If ClickMsgBox(fm, "Yes") OrElse ClickMsgBox(fm, "OK") Then Return True
                      If TypeOf fm Is ValsaTro.MyInputBox Then
                          CType(fm, ValsaTro.MyInputBox).txtValue.Text = Password
                          If Password Is Nothing Then CType(fm, ValsaTro.MyInputBox).btnCancel.PerformClick() Else CType(fm, ValsaTro.MyInputBox).btnOK.PerformClick()
                          Return True
                      End If
                      If fm Is form() AndAlso Not busy Then
                          busy = True
                          If i < steps.Length Then
                              i += 1
                              Dim stepToRun As Action = steps(i - 1)
                              ' Run from the message loop, not inside this tick, so that the timer
                              ' can answer the dialogs that the step opens.
                              fm.BeginInvoke(New MethodInvoker(Sub()
                                                                   Try
                                                                       stepToRun()
                                                                   Catch ex As Exception
                                                                       failure = ex
                                                                   End Try
                                                                   busy = False
                                                               End Sub))
                          Else
                              fm.Close()
                              busy = False
                          End If
                          Return True
                      End If
                      Return False
                  End Function,
                  Sub()
                      open()
                      ' A dialog that hides itself for a wait dialog ends its modal loop and is shown again modeless.
                      Pump(Function() failure IsNot Nothing OrElse Not (busy OrElse form().Visible))
                  End Sub)
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Assert.Equal(steps.Length, i)
    End Sub

    ''' <summary>Clicks a button of a dialog, on its tab page.</summary>
    Sub Click(ByVal b As Button)
        Dim p As Control = b.Parent
        While p IsNot Nothing
            If TypeOf p Is TabPage Then CType(p.Parent, TabControl).SelectedTab = CType(p, TabPage)
            p = p.Parent
        End While
        b.PerformClick()
    End Sub

    ''' <summary>Clicks the button with this text on a message box, if fm is one, and notes its text.</summary>
    Function ClickMsgBox(ByVal fm As Form, ByVal button As String) As Boolean
        If Not fm.GetType().Name.Contains("MessageBox") Then Return False
        Dim text As String = String.Join(" ", fm.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(fm))))
        For Each c As Control In fm.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = button Then
                Messages.Add(text)
                CType(c, Button).PerformClick()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>The text of the program's message boxes in NoGUI mode.</summary>
    Function NoGuiLog() As String
        Dim s As String = Path.Combine(Dir, "LOG_NOGUI.TXT")
        Return If(File.Exists(s), File.ReadAllText(s), "")
    End Function
End Module
