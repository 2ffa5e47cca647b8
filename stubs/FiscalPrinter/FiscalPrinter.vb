' Stand-in for the fiscal printer (an Italian RT register), a device that this machine lacks. It
' listens on 127.0.0.1 and speaks the framed protocol that cItalPrinter writes and reads:
'   request  STX "000" cmd checksum ETX
'   reply    ACK STX "000" head data checksum ETX   (head: the first 4 characters of cmd)
'   refusal  NAK STX "000" "ERR" nn checksum ETX    (nn: a code of CefDll.CustomErrMsg)
' It answers from its own state: clock, open document, counters, the documents it issued, the day's
' totals by VAT code, the RT flags, closures not yet sent and its closure files. Every command it
' gets goes, one a line, to standard output and to the journal file.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class FiscalPrinter
    Private Const STX As Char = ChrW(2), ETX As Char = ChrW(3), ACK As Char = ChrW(6), NAK As Char = ChrW(21)
    ''' <summary>
    ''' The ID that 1008 gives. Reordered by ValsaTro it reads "EA99012345", which the registration
    ''' check of frmMain_Load does not skip.
    ''' </summary>
    Public Const ID As String = "99IEA012345"
    Private Const EXPORT_DIR As String = "DGFE\EXPORT"
    ''' <summary>VAT rate in hundredths of a percent by VAT code 1-11 (6-11: exempt).</summary>
    Private Shared ReadOnly VatRate() As Integer = {0, 2200, 1000, 400, 500, 0, 0, 0, 0, 0, 0, 0}
    ''' <summary>The document kind of each VAT total set: sales, invoices, returns, voids.</summary>
    Private Shared ReadOnly SetKind() As String = {"DCV", "FAT", "DCR", "DCA"}
    Private Shared ReadOnly Invariant As CultureInfo = CultureInfo.InvariantCulture

    Private Class Doc
        Public Kind As String
        Public Z As Integer
        Public Num As Integer
        Public Time As Date
        Public ByVat(11) As Long
        Public Paid As Long
        Public Voided As Boolean
        Public Returned As Long
        Public Ref As Doc
        Public Function Total() As Long
            Return ByVat.Sum()
        End Function
    End Class

    Private Class Refused
        Inherits Exception
        Public ReadOnly Code As Integer
        Public Sub New(ByVal iCode As Integer)
            Code = iCode
        End Sub
    End Class

    Private ReadOnly mPort As Integer
    Private ReadOnly mJournal As String
    Private ReadOnly mLock As New Object
    Private mListener As TcpListener
    Private ReadOnly mClients As New List(Of TcpClient)
    Private mClockOffset As TimeSpan
    Private ReadOnly mDocs As New List(Of Doc)
    Private mOpen As Doc
    Private mNonFiscal As Boolean
    Private mLastZ As Integer
    Private mDocNum As Integer
    Private mFlags As Char()
    Private mActivation As Date
    Private mOutcome As Char = "1"c
    Private mSuspended As Boolean
    Private mOutOfService As Boolean
    Private mNotSent As Integer
    Private ReadOnly mFiles As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private mListing As List(Of String)
    Private mListed As Integer
    Private mReading As String
    Private mReadPos As Integer
    Private mRefuse As Integer
    Private mRefuseDetail As String = "000"
    Private mLastDetail As String = "000"
    Private mPaperOut As Boolean

    ''' <param name="rtFlags">keys generated, census, activated, in service: "1111" is in service</param>
    ''' <param name="pendingClosures">closures not yet sent to the AE server</param>
    Public Sub New(ByVal port As Integer, ByVal journal As String, Optional ByVal rtFlags As String = "1111", Optional ByVal pendingClosures As Integer = 0)
        mPort = port
        mJournal = journal
        mFlags = rtFlags.ToCharArray()
        mNotSent = pendingClosures
        mActivation = Date.Now.Date
    End Sub

    Public Sub Start()
        mListener = New TcpListener(IPAddress.Loopback, mPort)
        mListener.Start()
        Dim t As New Thread(AddressOf AcceptLoop)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub [Stop]()
        mListener.Stop()
        SyncLock mClients
            For Each c As TcpClient In mClients
                c.Close()
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' The next command (other than 1009 and 1015) is refused with this code. With 99, 1015 then
    ''' answers "ERR" and the detail, e.g. "214" for a closure needed; 16 and 64 also run out of paper.
    ''' </summary>
    Public Sub RefuseNext(ByVal code As Integer, Optional ByVal detail As String = "000")
        SyncLock mLock
            mRefuse = code
            mRefuseDetail = detail
        End SyncLock
    End Sub

    Private Sub AcceptLoop()
        Try
            Do
                Dim client As TcpClient = mListener.AcceptTcpClient()
                SyncLock mClients
                    mClients.Add(client)
                End SyncLock
                Dim t As New Thread(AddressOf Serve)
                t.IsBackground = True
                t.Start(client)
            Loop
        Catch ex As SocketException
            ' Stop was called.
        Catch ex As ObjectDisposedException
        Catch ex As InvalidOperationException
            ' Stop was called before the first wait.
        End Try
    End Sub

    Private Sub Serve(ByVal state As Object)
        Dim client As TcpClient = CType(state, TcpClient)
        Try
            Dim stream As NetworkStream = client.GetStream()
            Dim frame As New StringBuilder
            Dim b As Integer = stream.ReadByte()
            While b >= 0
                frame.Append(ChrW(b))
                If b = 3 Then
                    Dim reply As Byte() = Encoding.ASCII.GetBytes(Answer(frame.ToString()))
                    stream.Write(reply, 0, reply.Length)
                    frame.Clear()
                End If
                b = stream.ReadByte()
            End While
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        Finally
            client.Close()
        End Try
    End Sub

    Private Shared Function Checksum(ByVal s As String) As String
        Dim sum As Integer
        For Each c As Char In s
            sum += AscW(c)
        Next
        Return (sum Mod 100).ToString("00")
    End Function

    Private Shared Function Refusal(ByVal code As Integer) As String
        Dim body As String = "000ERR" & code.ToString("00")
        Return NAK & STX & body & Checksum(body) & ETX
    End Function

    Private Function Answer(ByVal frame As String) As String
        SyncLock mLock
            Dim iStx As Integer = frame.IndexOf(STX)
            If iStx < 0 OrElse frame.Length - iStx < 7 Then Return Refusal(24)
            Dim body As String = frame.Substring(iStx + 1, frame.Length - iStx - 4)
            Dim cmd As String = If(body.StartsWith("000"), body.Substring(3), body)
            Console.WriteLine(cmd)
            File.AppendAllText(mJournal, cmd & Environment.NewLine)
            If Not body.StartsWith("000") OrElse cmd = "" OrElse frame.Substring(frame.Length - 3, 2) <> Checksum(body) Then Return Refusal(24)
            If mRefuse <> 0 AndAlso cmd <> "1009" AndAlso cmd <> "1015" Then
                Dim code As Integer = mRefuse
                mRefuse = 0
                mLastDetail = mRefuseDetail
                mPaperOut = (code = 16 Or code = 64)
                Return Refusal(code)
            End If
            Try
                Dim head As String = Left(cmd, 4)
                Dim data As String = Execute(cmd)
                Return ACK & STX & "000" & head & data & Checksum("000" & head & data) & ETX
            Catch ex As Refused
                Return Refusal(ex.Code)
            Catch ex As Exception
                ' A field that is not a number or a date.
                Return Refusal(3)
            End Try
        End SyncLock
    End Function

    Private Function Clock() As Date
        Return Date.Now + mClockOffset
    End Function

    Private Function DayDocs() As List(Of Doc)
        Return mDocs.FindAll(Function(d) d.Z = mLastZ + 1)
    End Function

    ''' <summary>A length field of the given digits at pos (1-based) must count the rest of cmd.</summary>
    Private Shared Sub CheckLength(ByVal cmd As String, ByVal pos As Integer, ByVal digits As Integer)
        If cmd.Length < pos + digits - 1 OrElse CInt(Mid(cmd, pos, digits)) <> cmd.Length - (pos + digits - 1) Then Throw New Refused(24)
    End Sub

    Private Function Execute(ByVal cmd As String) As String
        Select Case Left(cmd, 4)
            Case "1001"
                Return Clock().ToString("ddMMyyHHmm", Invariant)
            Case "1003"
                Return ReceiptState()
            Case "1004"
                Return mDocNum.ToString("0000") & (mLastZ + 1).ToString("0000")
            Case "1008"
                Return ID
            Case "1009"
                Dim s As String = If(mPaperOut, "01", "00")
                mPaperOut = False
                Return s
            Case "1010"
                Return mLastZ.ToString("0000") & mDocNum.ToString("000") & If(DayDocs().Count > 0, "0", "1")
            Case "1013", "1115"
                Return mDocNum.ToString("0000") & DayDocs().Sum(Function(d) d.Total()).ToString("000000000")
            Case "1015"
                Return "ERR" & mLastDetail
            Case "1023"
                ' Two 2-digit counters: the days closed, and the VAT rates in use plus one.
                Return (mLastZ Mod 100).ToString("00") & (VatRate.Count(Function(r) r > 0) + 1).ToString("00")
            Case "1104"
                Return mLastZ.ToString("0000") & mDocNum.ToString("0000")
            Case "1213"
                Return VatTotals(cmd)
            Case "1214"
                Return "4"
            Case "1510"
                Dim sState As String = If(mSuspended Or mOutOfService, "FUORI_SERVIZIO", If(mFlags(3) = "1"c, "IN_SERVIZIO", "NON_IN_SERVIZIO"))
                Return mOutcome & sState.PadRight(19) & "0000" & If(mSuspended, "200", "000") & "000"
            Case "1511"
                Return RtState()
            Case "1514"
                Return "0" & "0000" & mNotSent.ToString("0000")
            Case "2001"
                mClockOffset = Date.ParseExact(Mid(cmd, 5), "ddMMyyHHmm", Invariant) - Date.Now
                Return "0"
            Case "2002"
                Return Closure()
            Case "3001"
                Dim n As Integer = CInt(Mid(cmd, 6, 2))
                SaleLine(Mid(cmd, 5, 1), 1, Mid(cmd, 8, n), Mid(cmd, 8 + n))
            Case "3101"
                Dim n As Integer = CInt(Mid(cmd, 8, 2))
                SaleLine(Mid(cmd, 5, 1), DeptVat(CInt(Mid(cmd, 6, 2))), Mid(cmd, 10, n), Mid(cmd, 10 + n))
            Case "3301"
                Dim n As Integer = CInt(Mid(cmd, 18, 2))
                If cmd.Length <> 30 + n Then Throw New Refused(24)
                SaleLine(Mid(cmd, 5, 1), CInt(Mid(cmd, 29 + n, 2)), Mid(cmd, 20, n), Mid(cmd, 20 + n, 9))
            Case "3003"
                If mOpen Is Nothing Then Throw New Refused(5)
                Return "+" & Math.Max(0, mOpen.Total() - mOpen.Paid).ToString("000000000")
            Case "3004", "3005"
                Dim n As Integer = CInt(Mid(cmd, 5, 2))
                Return Payment(Mid(cmd, 7 + n))
            Case "3007"
                If CInt(Mid(cmd, 5, 2)) < 1 Or CInt(Mid(cmd, 5, 2)) > 10 Then Throw New Refused(3)
                Return Payment(Mid(cmd, 11))
            Case "3011"
                CloseDocument()
            Case "3002", "3012", "3010"
                CheckLength(cmd, 6, 2)
            Case "3019"
                CheckLength(cmd, 5, 2)
            Case "3021"
                CheckLength(cmd, 9, 2)
            Case "3023", "3025"
                CheckLength(cmd, 9, 3)
            Case "4001"
                If mOpen IsNot Nothing Or mNonFiscal Then Throw New Refused(21)
                If Mid(cmd, 5, 1) = "2" Then
                    mOpen = New Doc With {.Kind = "FAT"}
                    mOpen.ByVat(1) = CLng(Mid(cmd, 7))
                Else
                    mNonFiscal = True
                End If
            Case "4003"
                If Mid(cmd, 5, 1) <> "F" Then CheckLength(cmd, 6, 2)
            Case "4004"
                If Not mNonFiscal Then Throw New Refused(5)
                mNonFiscal = False
            Case "4006"
                If mOpen Is Nothing OrElse mOpen.Kind <> "FAT" Then Throw New Refused(5)
                CloseDocument()
            Case "5001"
                If CInt(Mid(cmd, 5, 4)) < 1 Or CInt(Mid(cmd, 9, 4)) > mLastZ Then Throw New Refused(36)
            Case "6401"
                RtProcedure(cmd)
            Case "6402"
                RtEvent(cmd)
            Case "6403"
                mNotSent = 0
            Case "7101"
                Return Lookup(cmd)
            Case "7416"
                Return EXPORT_DIR.Length.ToString("000") & EXPORT_DIR
            Case "7410"
                CheckLength(cmd, 5, 3)
                Dim folder As String = Mid(cmd, 8) & "\"
                mListing = New List(Of String)
                For Each f As String In mFiles.Keys
                    If f.StartsWith(folder, StringComparison.OrdinalIgnoreCase) AndAlso f.IndexOf("\"c, folder.Length) < 0 Then mListing.Add(f.Substring(folder.Length))
                Next
                mListed = 0
                Return NextFile()
            Case "7411"
                Return NextFile()
            Case "7412"
                mListing = Nothing
            Case "7400"
                CheckLength(cmd, 9, 3)
                If Not mFiles.TryGetValue(Mid(cmd, 12), mReading) Then Throw New Refused(86)
                mReadPos = 0
            Case "7403"
                If mReading Is Nothing Then Throw New Refused(88)
                If mReadPos >= mReading.Length Then Throw New Refused(90)
                Dim chunk As String = Mid(mReading, mReadPos + 1, CInt(Mid(cmd, 5, 3)))
                mReadPos += chunk.Length
                Return chunk.Length.ToString("000") & chunk
            Case "7408"
                mReading = Nothing
            Case "8002"
                Dim d As Date = Date.ParseExact(Mid(cmd, 5, 6), "ddMMyy", Invariant)
                Dim iFrom As Integer = CInt(Mid(cmd, 11, 4)), iTo As Integer = CInt(Mid(cmd, 15, 4))
                Dim n As Integer = mDocs.FindAll(Function(x) x.Time.Date = d AndAlso x.Num >= iFrom AndAlso x.Num <= iTo).Count
                If n = 0 Then Throw New Refused(36)
                Return n.ToString("0000")
            Case "8003"
                Dim iFrom As Integer = CInt(Mid(cmd, 5, 4)), iTo As Integer = CInt(Mid(cmd, 9, 4))
                Dim n As Integer = mDocs.FindAll(Function(x) x.Z >= iFrom AndAlso x.Z <= iTo).Count
                If n = 0 Then Throw New Refused(36)
                Return n.ToString("0000")
            Case "2005", "2202", "3013", "3016", "3017", "4002", "5002", "6404", "7007", "7008", "8007"
                ' Printing only.
            Case Else
                Throw New Refused(5)
        End Select
        Return ""
    End Function

    ''' <summary>Department N takes VAT code N (1-11), others VAT code 1.</summary>
    Private Shared Function DeptVat(ByVal iDept As Integer) As Integer
        Return If(iDept >= 1 And iDept <= 11, iDept, 1)
    End Function

    ''' <summary>Type 1 sells, 3 discounts and 9 takes back (a return on a non-RT register).</summary>
    Private Sub SaleLine(ByVal sType As String, ByVal iVat As Integer, ByVal sDesc As String, ByVal sAmount As String)
        If sAmount.Length <> 9 Then Throw New Refused(24)
        Dim nAmount As Long = CLng(sAmount)
        If sDesc.ToUpper.Contains("TOTALE") Then Throw New Refused(7)
        If iVat < 1 Or iVat > 11 Then Throw New Refused(28)
        If sType <> "1" And sType <> "3" And sType <> "9" Then Throw New Refused(3)
        If mOpen Is Nothing Then
            If mSuspended Or mOutOfService Then Throw New Refused(5)
            mOpen = New Doc With {.Kind = "DCV"}
        End If
        If sType <> "1" Then nAmount = -nAmount
        If mOpen.Total() + nAmount < 0 Then Throw New Refused(23)
        If mOpen.Kind = "DCR" AndAlso mOpen.Total() + nAmount > mOpen.Ref.Total() - mOpen.Ref.Returned Then Throw New Refused(11)
        mOpen.ByVat(iVat) += nAmount
    End Sub

    ''' <summary>Amount 0 pays what is due. The answer is "+" and what is still due, or "-" and the change.</summary>
    Private Function Payment(ByVal sAmount As String) As String
        If mOpen Is Nothing OrElse mOpen.Kind <> "DCV" Then Throw New Refused(5)
        If sAmount.Length <> 9 Then Throw New Refused(24)
        Dim nAmount As Long = CLng(sAmount)
        If nAmount = 0 Then nAmount = Math.Max(0, mOpen.Total() - mOpen.Paid)
        mOpen.Paid += nAmount
        Dim nDue As Long = mOpen.Total() - mOpen.Paid
        Return If(nDue > 0, "+" & nDue.ToString("000000000"), "-" & (-nDue).ToString("000000000"))
    End Function

    ''' <summary>What is not paid yet is taken in cash. A return also counts against its sale.</summary>
    Private Sub CloseDocument()
        If mOpen Is Nothing Then Return
        mOpen.Paid = Math.Max(mOpen.Paid, mOpen.Total())
        If mOpen.Kind = "DCR" Then mOpen.Ref.Returned += mOpen.Total()
        Issue(mOpen)
        mOpen = Nothing
    End Sub

    Private Sub Issue(ByVal d As Doc)
        mDocNum += 1
        d.Num = mDocNum
        d.Z = mLastZ + 1
        d.Time = Clock()
        mDocs.Add(d)
    End Sub

    ''' <summary>
    ''' 0 receipt open, 1-4 next document, 5-8 next closure, 9-17 day total, 18-26 paid, 37-45
    ''' receipt total, 46 "+", 47-55 still due, 60 the model letter of the ID.
    ''' </summary>
    Private Function ReceiptState() As String
        Dim nTotal As Long, nPaid As Long
        If mOpen IsNot Nothing Then
            nTotal = mOpen.Total()
            nPaid = mOpen.Paid
        End If
        Return If(mOpen Is Nothing, "0", "1") & (mDocNum + 1).ToString("0000") & (mLastZ + 1).ToString("0000") _
            & DayDocs().Sum(Function(d) d.Total()).ToString("000000000") & nPaid.ToString("000000000") & New String("0"c, 10) _
            & nTotal.ToString("000000000") & "+" & Math.Max(0, nTotal - nPaid).ToString("000000000") & "0000" & ID.Substring(2, 1)
    End Function

    ''' <summary>
    ''' 1213 mm ss ii: VAT rate, then gross, tax and net in cents for VAT code ii. mm 00 gives the
    ''' day's set ss (0 sales, 1 invoices, 2 returns, 3 voids); mm 02 the sale under return.
    ''' </summary>
    Private Function VatTotals(ByVal cmd As String) As String
        Dim mm As Integer = CInt(Mid(cmd, 5, 2)), ss As Integer = CInt(Mid(cmd, 7, 2)), ii As Integer = CInt(Mid(cmd, 9, 2))
        If ii < 1 Or ii > 11 Or ss > 3 Or cmd.Length <> 10 Then Throw New Refused(3)
        Dim nGross As Long
        If mm = 2 Then
            If mOpen Is Nothing OrElse mOpen.Ref Is Nothing Then Throw New Refused(5)
            nGross = mOpen.Ref.ByVat(ii)
        Else
            nGross = DayDocs().FindAll(Function(d) d.Kind = SetKind(ss)).Sum(Function(d) d.ByVat(ii))
        End If
        Dim nNet As Long = CLng(Math.Round(nGross * 10000.0 / (10000 + VatRate(ii))))
        Return VatRate(ii).ToString("0000") & nGross.ToString("000000000") & (nGross - nNet).ToString("000000000") & nNet.ToString("000000000")
    End Function

    ''' <summary>
    ''' 1-11 serial, 22-25 flags, 26-31 activation date, 34 "1" when the service start is due: the
    ''' register is activated, the date is reached and the day holds no documents. The service then
    ''' starts.
    ''' </summary>
    Private Function RtState() As String
        Dim sFlags As String = New String(mFlags)
        Dim bDue As Boolean = sFlags = "1110" AndAlso Clock().Date >= mActivation AndAlso DayDocs().Count = 0
        If bDue Then mFlags(3) = "1"c
        Return "0" & ID & New String("0"c, 10) & sFlags & mActivation.ToString("ddMMyy", Invariant) & "00" & If(bDue, "1", "0")
    End Function

    ''' <summary>
    ''' 6401 1 keys, 2 census, 3 activation (date ddMMyy0, or 0000001 for today), 5 service start.
    ''' Each step needs the one before; the outcome is read with 1510.
    ''' </summary>
    Private Sub RtProcedure(ByVal cmd As String)
        Dim iStep As Integer = CInt(Mid(cmd, 5, 1))
        Select Case iStep
            Case 1
                mFlags(0) = "1"c
            Case 2, 3
                If mFlags(iStep - 2) <> "1"c Then
                    mOutcome = "2"c
                    Return
                End If
                mFlags(iStep - 1) = "1"c
                If iStep = 3 Then
                    Dim sDate As String = Right(cmd, 7)
                    mActivation = If(sDate = "0000001", Clock().Date, Date.ParseExact(Left(sDate, 6), "ddMMyy", Invariant))
                End If
            Case 5
                If mFlags(2) <> "1"c Then Throw New Refused(82)
                mFlags(3) = "1"c
            Case Else
                Throw New Refused(3)
        End Select
        mOutcome = "1"c
    End Sub

    ''' <summary>
    ''' 6402 1 out of service (code 00608: suspended until the next closure), 2 deactivation,
    ''' 3 dismissal; then the 5-digit code and the reason.
    ''' </summary>
    Private Sub RtEvent(ByVal cmd As String)
        Select Case Mid(cmd, 5, 1)
            Case "1"
                If Mid(cmd, 6, 5) = "00608" Then mSuspended = True Else mOutOfService = True
            Case "2"
                mFlags(2) = "0"c
                mFlags(3) = "0"c
            Case "3"
                mFlags = "0000".ToCharArray()
            Case Else
                Throw New Refused(3)
        End Select
        mOutcome = "1"c
    End Sub

    ''' <summary>
    ''' 7101 R (return) or A (void), closure and document number, date, mode, optional serial:
    ''' "1" found, "0" not found, "2" not allowed. A return found opens a return document; A with
    ''' mode 1 voids at once. 71010 ends the session.
    ''' </summary>
    Private Function Lookup(ByVal cmd As String) As String
        Dim op As String = Mid(cmd, 5, 1)
        If op = "0" Then
            If mOpen IsNot Nothing AndAlso mOpen.Kind = "DCR" Then mOpen = Nothing
            Return ""
        End If
        If op <> "R" And op <> "A" Then Throw New Refused(3)
        If mOpen IsNot Nothing Then Throw New Refused(21)
        Dim z As Integer = CInt(Mid(cmd, 6, 4)), n As Integer = CInt(Mid(cmd, 10, 4))
        Dim d As Date = Date.ParseExact(Mid(cmd, 14, 6), "ddMMyy", Invariant)
        Dim sSerial As String = If(cmd.Length > 22, Mid(cmd, 23).ToUpper, ID)
        Dim doc As Doc = mDocs.Find(Function(x) x.Kind = "DCV" AndAlso x.Z = z AndAlso x.Num = n AndAlso x.Time.Date = d)
        If doc Is Nothing OrElse sSerial <> ID Then Return "0"
        If op = "A" Then
            If doc.Voided Or doc.Returned > 0 Then Return "2"
            If Mid(cmd, 20, 1) = "1" Then
                doc.Voided = True
                Dim v As New Doc With {.Kind = "DCA", .Ref = doc}
                Array.Copy(doc.ByVat, v.ByVat, doc.ByVat.Length)
                Issue(v)
            End If
            Return "1"
        End If
        If doc.Voided Or doc.Returned >= doc.Total() Then Return "2"
        mOpen = New Doc With {.Kind = "DCR", .Ref = doc}
        Return "1"
    End Function

    Private Function NextFile() As String
        If mListing Is Nothing OrElse mListed >= mListing.Count Then Throw New Refused(86)
        Dim sName As String = mListing(mListed)
        mListed += 1
        Return sName.Length.ToString("000") & sName
    End Function

    ''' <summary>
    ''' Z closure: writes the closure's XML, from the day's documents, into OK\Z0001_Z0025 (groups
    ''' of 25) beside EXPORT, starts a new day and ends a suspension.
    ''' </summary>
    Private Function Closure() As String
        If mOpen IsNot Nothing Then Throw New Refused(21)
        Dim docs As List(Of Doc) = DayDocs()
        mLastZ += 1
        Dim xml As New StringBuilder
        xml.Append("<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<Chiusura>")
        xml.Append("<Matricola>" & ID & "</Matricola><Numero>" & mLastZ.ToString("0000") & "</Numero>")
        xml.Append("<Data>" & Clock().ToString("yyyy-MM-dd\THH:mm:ss", Invariant) & "</Data><Documenti>" & docs.Count & "</Documenti>")
        For iVat As Integer = 1 To 11
            Dim ii As Integer = iVat
            Dim nSold As Long = docs.Sum(Function(d) If(d.Kind = "DCV" Or d.Kind = "FAT", d.ByVat(ii), -d.ByVat(ii)))
            If docs.Exists(Function(d) d.ByVat(ii) <> 0) Then
                xml.Append("<Riepilogo><Aliquota>" & (VatRate(ii) / 100).ToString("0.00", Invariant) & "</Aliquota><Ammontare>" _
                           & (nSold / 100).ToString("0.00", Invariant) & "</Ammontare></Riepilogo>")
            End If
        Next
        xml.Append("</Chiusura>" & vbLf)
        Dim first As Integer = mLastZ - (mLastZ - 1) Mod 25
        mFiles(String.Format("DGFE\OK\Z{0:0000}_Z{1:0000}\{2}_Z_{3:0000}.XML", first, first + 24, ID, mLastZ)) = xml.ToString()
        mDocNum = 0
        mSuspended = False
        mOutcome = "1"c
        Return ""
    End Function
End Class
