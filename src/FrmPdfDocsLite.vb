' Lets the user browse, search and open PDF titles held on a web server, with every request going
' through ShowMessages. ShowMessages posts to one server script and hands the reply to a handler
' chosen by the Action field. Callers set the form-level Action and TblName just before each
' ShowMessages call, because it reads both fields. Paging keeps PageNum, CntFrom, CntBooks and
' MaxPage in step: the count reply sets CntBooks and MaxPage, and each page request sends an
' offset of (PageNum - 1) * PageLen and a length of PageLen. Reading a title asks the server for a
' copy, opens it in the default browser, waits on Timer1 ticks, and then asks for the delete.
Imports System.Xml

Public Class FrmPdfDocsLite
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Action for the next ShowMessages call; it picks both the server action and the handler for
    ''' the reply.
    ''' </summary>
    Dim Action As String
    Dim NoDblClk As Boolean
    Dim Start As Integer = 0
    Dim IndexOfSearchText As Integer = 0
    ''' <summary>
    ''' Title text of the selected list item, used as the file name for the copy, the browser page
    ''' and the delete.
    ''' </summary>
    Dim FileLoad As String
    ''' <summary>
    ''' Number of Timer1 ticks since wait last reset it.
    ''' </summary>
    Dim Time_1000 As Integer
    ''' <summary>
    ''' Last raw reply stored by CreateDocText or CreateBooksCount; wait looks in it for "true-".
    ''' </summary>
    Dim MsgAns As String
    Dim MsHover As Boolean
    Dim TimWait As Integer = 0
    Dim TblName As String
    Dim CntBooks As Integer = 0
    Dim CntFrom As Integer = 0
    ''' <summary>
    ''' Titles per page; every offset and page count below is a product or quotient of it.
    ''' </summary>
    Dim PageLen As Integer = 25
    Dim PageNum As Integer = 0
    Dim MaxPage As Integer = 0
    ''' <summary>
    ''' Resource strings for message texts and captions, looked up by key.
    ''' </summary>
    Dim RM As System.Resources.ResourceManager = New System.Resources.ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(FrmPdfDocsLite).Assembly)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Picks the Greek text when W_AppLang is 1 and the English text otherwise, then loads the
    ''' count and the first page so the list is filled as soon as the form opens.
    ''' </summary>
    Private Sub FrmPdfDocs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim PromotGr, PromotEn As String
        PromotGr = "  Η ORGANON MATERIA MEDICA είναι μία αποθήκη δεδομένων στην οποία βρίσκονται πληροφορίες για 3.969 ομοιοπαθητικά φάρμακα. Μπορείτε να βρείτε πληροφορίες στα Ελληνικά και στα Αγγλικά."
        PromotGr += ControlChars.CrLf + "  Σε αυτήν έχουν περιληφθεί οι φαρμακολογίες των J.T. Kent, W. Boericke, H. Clarke, T.F. Allen, C. Hering, S.H. Talcot, E.B. Nash, A. Lippe, C.M. Boger και του Νικολάου Πετρίδη."
        PromotGr += ControlChars.CrLf + "  Οι συνολικοί φάκελοι φαρμακολογίας είναι 7.617. Κάθε φάκελος περιέχει τη συγγραφή ενός συγγραφέα για ένα φάρμακο. Ο συνολικός αριθμός σελίδων της ORGANON MATERIA MEDICA είναι πάνω από 150.000 σελίδες από τις οποίες πάνω από 136.500 σελίδες αφορούν την σειρά Σημειώσεις Ομοιοπαθητικής Φαρμακολογίας του Ν. Πετρίδη."
        PromotGr += ControlChars.CrLf + "  Η παρούσα έκδοση ORGANON MATERIA MEDICA Lite περιλαμβάνει μόνο ένα μέρος από την πλήρη έκδοση."

        PromotEn = "  ORGANON MATERIA MEDICA is a data warehouse containing information on 3.969 homeopathic medicines. You can find information in Greek and English."
        PromotEn += ControlChars.CrLf + "  This includes the pharmacologies of J.T. Kent, W. Boericke, H. Clarke, T.F. Allen, C. Hering, S.H. Talcot, E.B. Nash, A. Lippe, C.M. Boger and Nikolaos Petridis."
        PromotEn += ControlChars.CrLf + "  The total number of pharmacology files is 7.617. Εach dossier contains an author's description of a drug. The total number of pages of ORGANON MATERIA MEDICA is approximately more than 150.000 pages, of which more than 136.500 relate to the series Notes on Homeopathic Materia Medica by N. Petridis."
        PromotEn += ControlChars.CrLf + "  The present ORGANON MATERIA MEDICA Lite version contains only a part of the full version."

        If [Global].W_AppLang = 1 Then
            RtxtBxPromot.Text = PromotGr
        Else
            RtxtBxPromot.Text = PromotEn
        End If

        NoDblClk = False

        ToolTip1.ToolTipTitle = "Organon Materia Medica Lite"
        PrgrBar.Visible = False
        LblWait.Visible = False
        CountTitles()
    End Sub

    Private Sub FrmPdfDocs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        [Global].W_PdfDOCUMENTS = 0
    End Sub

    ''' <summary>
    ''' Returns True when W_Status is 110 or W_DaysExpired is set, after showing a message and
    ''' closing the form; otherwise returns False. The expiry message is built in both cases but
    ''' only shown in the second.
    ''' </summary>
    Function ExamDaysExpired() As Boolean
        Dim ExpDat, ResMsg As String
        Dim Indx As Integer
        Dim SplArr(), SplString As String

        If [Global].W_Status = 110 Then
            If [Global].W_AppLang = 1 Then
                ResMsg = "Δεν έχετε άδεια πρόσβασης στη βιβλιογραφία." + ControlChars.CrLf
                ResMsg &= "Για να αποκτήσετε, επικοινωνήστε με το διαχειριστή" + ControlChars.CrLf
                ResMsg &= "email ->  admin@mailhost.example"
            Else
                ResMsg = "You do not have permission to access the bibliography." + ControlChars.CrLf
                ResMsg &= "To obtain, contact the administrator" + ControlChars.CrLf
                ResMsg &= "email ->  admin@mailhost.example"
            End If
            MessageBox.Show(ResMsg, RM.GetString("Doc001"), MessageBoxButtons.OK)
            Me.Close()
            Return True
        End If

        ' The stored date is split on "/" and its last three parts are joined in reverse order, so
        ' "a/b/c" is shown as "c/b/a"; the text needs at least three parts for the indexes to
        ' exist.
        SplString = [Global].W_ExpDate
        SplArr = SplString.Split("/"c)
        Indx = SplArr.Length - 1
        ExpDat = SplArr(Indx) + "/" + SplArr(Indx - 1) + "/" + SplArr(Indx - 2)

        If [Global].W_AppLang = 1 Then
            ResMsg = "Η πρόσβαση στη Βιβλιογραφία έληξε την " + ExpDat + ControlChars.CrLf
            ResMsg &= "Χρειάζεται ανανέωση η συμμετοχή σας στην πρόσβαση σε Βιβλιογραφία!!" + ControlChars.CrLf
            ResMsg &= "Επικοινωνήστε με το διαχειριστή" + ControlChars.CrLf
            ResMsg &= "email ->  admin@mailhost.example"
        Else
            ResMsg = "Access to the Bibliography has expired on " + ExpDat + ControlChars.CrLf
            ResMsg &= "You need to renew your participation in the Bibliography!" + ControlChars.CrLf
            ResMsg &= "Contact the administrator" + ControlChars.CrLf
            ResMsg &= "email ->  admin@mailhost.example"
        End If

        If [Global].W_DaysExpired = True Then
            MessageBox.Show(ResMsg, RM.GetString("Doc001"), MessageBoxButtons.OK)
            Me.Close()
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Sends two requests in turn: the count, with an empty view, fills CntBooks and MaxPage, then
    ''' page 1 is requested. The one-second wait between them runs timer ticks and pending UI
    ''' events.
    ''' </summary>
    Private Sub CountTitles()
        Dim msgBook As String = ""
        Action = "CountPDFBookTitles"
        TblName = "Lite_pdf"

        ShowMessages(msgBook)
        wait(1)
        PageNum = 1
        ' Page 1 always gives offset 0, so the request asks for the first 25 titles.
        CntFrom = ((PageNum - 1) * PageLen)

        If CntFrom > CntBooks Then CntFrom = CntBooks
        TxtPageNum.Text = PageNum.ToString

        LstTitles.Items.Clear()
        msgBook = "&&Fld1=" + CntFrom.ToString + "&Fld2=" + PageLen.ToString

        Action = "PagePDFBookTitles"
        TblName = "Lite_pdf"

        ShowMessages(msgBook)
    End Sub

    ''' <summary>
    ''' Builds a new WebBridge per call from the current Action and TblName and posts "view=" plus
    ''' the given text. Only the actions listed below call Connect; any other Action sends nothing.
    ''' When Connect returns False the method ends without a message, and the list and counts keep
    ''' their old values.
    ''' </summary>
    Private Sub ShowMessages(ByVal [View] As String)
        Dim WebBr As WebBridge = New WebBridge
        Dim ResMsg As String

        With WebBr
            .URL = [Global].W_WebSite + "/ReadDocs_jalrolia.php"
            .TblName = TblName
            .Action = Action
            .PostData = "view=" + [View]
            Select Case Action
                Case "papardeles"
                    If .Connect Then
                        ResMsg = .XMLResponse
                        ' A reply containing "Successful" counts as success; any other reply is
                        ' shown after the failure text.
                        If ResMsg.Contains("Successful") Then
                            MessageBox.Show(RM.GetString("DocMb01"), RM.GetString("Doc001"), MessageBoxButtons.OK)
                        Else
                            MessageBox.Show(RM.GetString("DocMb02") + ControlChars.CrLf + ResMsg, RM.GetString("Doc001"), MessageBoxButtons.OK)
                        End If
                        Exit Sub
                    End If
                ' Connects but does nothing with the reply.
                Case "RdWrNames"
                    If .Connect Then
                        Exit Sub
                    End If
                Case "RdPDFTitles"
                    If .Connect Then
                        CreateTitleList(.XMLResponse)
                        Exit Sub
                    End If
                Case "PagePDFBookTitles"
                    If .Connect Then
                        CreateTitleList(.XMLResponse)
                        Exit Sub
                    End If
                Case "CountPDFBookTitles"
                    If .Connect Then
                        CreateBooksCount(.XMLResponse)
                        Exit Sub
                    End If
                Case "CopyPDF", "CopyPDF_Lite"
                    If .Connect Then
                        CreateDocText(.XMLResponse)
                        Exit Sub
                    End If
                Case "DelPDF"
                    If .Connect Then
                        CreateDocText(.XMLResponse)
                        Exit Sub
                    End If
            End Select
        End With
    End Sub

    Private Sub CreateDocText(ByVal XMLString As String)
        MsgAns = XMLString
    End Sub
    ''' <summary>
    ''' The reply must be plain numeric text, since it goes through Int. MaxPage is the page count
    ''' rounded up: 60 titles give Int(60 / 25) = 2, and 60 Mod 25 = 10 leaves a partial page, so
    ''' MaxPage is 3.
    ''' </summary>
    Private Sub CreateBooksCount(ByVal XMLString As String)
        MsgAns = XMLString
        TxtAllTitles.Text = MsgAns
        CntBooks = Int(MsgAns)
        MaxPage = Int(CntBooks / PageLen)
        If (CntBooks Mod PageLen) > 0 Then
            MaxPage = MaxPage + 1
        End If
    End Sub
    ''' <summary>
    ''' A reply containing "0 results" only sets the count to 0 and leaves the list as the caller
    ''' cleared it. Any other reply is parsed as XML with Doc elements under a Messages root, each
    ''' needing DocId and DocTitle children, and each Doc becomes one list item.
    ''' </summary>
    Private Sub CreateTitleList(ByVal XMLString As String)
        Dim ID, Val As String
        Dim TitleItem As [Global].IdText

        If XMLString.Contains("0 results") Then
            TxtCount.Text = 0
        Else
            Dim xmlDoc As XmlDocument = New XmlDocument
            xmlDoc.LoadXml(XMLString)
            Dim xmlNode As XmlNode
            Dim xmlTitles As XmlNodeList
            xmlTitles = xmlDoc.SelectNodes("Messages/Doc")

            Dim nCnt As Integer
            For Each xmlNode In xmlTitles
                ID = xmlNode.SelectSingleNode("DocId").InnerText
                Val = xmlNode.SelectSingleNode("DocTitle").InnerText
                TitleItem.id = ID
                TitleItem.Val = Val

                LstTitles.Items.Add(TitleItem)
                ' When W_Status is 100 the list stops at five items: the fifth is added, the
                ' message is shown and the loop ends, so TxtCount shows 5.
                If [Global].W_Status = 100 Then
                    If LstTitles.Items.Count >= 5 Then
                        MessageBox.Show(RM.GetString("DocMb05"), RM.GetString("Doc001"), MessageBoxButtons.OK)
                        Exit For
                    End If
                End If

            Next xmlNode
            nCnt = LstTitles.Items.Count
            TxtCount.Text = nCnt.ToString
        End If

    End Sub

    ''' <summary>
    ''' Clears the list and sends a search for one to three comma-separated fields. For example
    ''' "abc" sends one field, "abc,de" is refused because its second field has two characters, and
    ''' empty text splits into one empty field, which is also refused.
    ''' </summary>
    Private Sub BtnTitles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTitles.Click
        Dim msgBook As String = ""
        Dim nCnt As Int32
        Dim arrSplStr() As String
        Dim Msg As String

        If ExamDaysExpired() Then
            Me.Close()
            Exit Sub
        End If

        LstTitles.Items.Clear()

        If [Global].W_AppLang = 1 Then
            Msg = "Εισάγετε από ένα έως τρία πεδία χωρισμένα με κόμμα."
            Msg += ControlChars.CrLf + "Κάθε πεδίο θα έχει τουλάχιστον τρεις χαρακτήρες."
        Else
            Msg = " Enter from one to three comma separated fields."
            Msg &= ControlChars.CrLf + "Each field will have at least three characters."
        End If
        arrSplStr = TxtBxSearch.Text.Split(","c)

        ' The Case value is the number of commas, so 0, 1 or 2 commas give one to three fields.
        ' Every field is checked for the minimum of three characters and sent URL-encoded.
        Select Case arrSplStr.Length - 1
            Case 0
                If arrSplStr(0).Length < 3 Then
                    MessageBox.Show(Msg, "Find Records")
                    Exit Sub
                End If
                nCnt = 1
                msgBook = "&FldNum=" + nCnt.ToString + "&Fld1=" + Uri.EscapeDataString(arrSplStr(0))
            Case 1
                If arrSplStr(0).Length < 3 Or arrSplStr(1).Length < 3 Then
                    MessageBox.Show(Msg, "Find Records")
                    Exit Sub
                End If
                nCnt = 2
                msgBook = "&FldNum=" + nCnt.ToString + "&Fld1=" + Uri.EscapeDataString(arrSplStr(0)) + "&Fld2=" + Uri.EscapeDataString(arrSplStr(1))
            Case 2
                If arrSplStr(0).Length < 3 Or arrSplStr(1).Length < 3 Or arrSplStr(2).Length < 3 Then
                    MessageBox.Show(Msg, "Find Records")
                    Exit Sub
                End If
                nCnt = 3
                msgBook = "&FldNum=" + nCnt.ToString + "&Fld1=" + Uri.EscapeDataString(arrSplStr(0)) + "&Fld2=" + Uri.EscapeDataString(arrSplStr(1)) + "&Fld3=" + Uri.EscapeDataString(arrSplStr(2))
            ' Three or more commas give four or more fields, which is over the limit.
            Case Else
                MessageBox.Show(Msg + Err.Description, "Add/Del Records")
                Exit Sub
        End Select

        Action = "RdPDFTitles"
        TblName = "Lite_pdf"

        ShowMessages(msgBook)
    End Sub

    ''' <summary>
    ''' Ends each process, under each of the four browser names checked in turn, whose main window
    ''' title contains the given page name, and returns True in every case.
    ''' </summary>
    Public Function CloseBrowser() As Boolean
        Dim MSIExplores() As Process = System.Diagnostics.Process.GetProcessesByName("Iexplore")
        For Each MSIExplore As Process In MSIExplores
            If MSIExplore.MainWindowTitle.Contains("/bar2.html") Then
                MSIExplore.Kill()
            End If
        Next

        Dim ChromeIExplores() As Process = System.Diagnostics.Process.GetProcessesByName("chrome")
        For Each ChromeIExplore As Process In ChromeIExplores
            If ChromeIExplore.MainWindowTitle.Contains("/bar2.html") Then
                ChromeIExplore.Kill()
            End If
        Next

        Dim OperaIExplores() As Process = System.Diagnostics.Process.GetProcessesByName("opera")
        For Each OperaIExplore As Process In OperaIExplores
            If OperaIExplore.MainWindowTitle.Contains("/bar2.html") Then
                OperaIExplore.Kill()
            End If
        Next

        Dim MozillaIExplores() As Process = System.Diagnostics.Process.GetProcessesByName("firefox")
        For Each MozillaIExplore As Process In MozillaIExplores
            If MozillaIExplore.MainWindowTitle.Contains("/bar2.html") Then
                MozillaIExplore.Kill()
            End If
        Next

        Return True
    End Function


    ''' <summary>
    ''' Marks a key as handled when Control is the only modifier held; with Ctrl+Shift, Modifiers
    ''' differs from Control and the key passes through.
    ''' </summary>
    Private Sub RTxtDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Modifiers = Keys.Control Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Both the title box and FileLoad get the title text, not the id, so the read uses the title
    ''' as the file name.
    ''' </summary>
    Private Sub LstTitles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTitles.SelectedIndexChanged
        Dim TitleItem As [Global].IdText = LstTitles.SelectedItem
        TxtBxTitle.Text = TitleItem.Val
        FileLoad = TitleItem.Val

    End Sub


    ''' <summary>
    ''' Needs a filled list and a selected title; if either check fails a message is shown and
    ''' nothing is sent.
    ''' </summary>
    Private Sub BtnAutoRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAutoRead.Click
        Dim msgBook As String
        Dim msgSlct, msgSrch As String

        If [Global].W_AppLang = 1 Then
            msgSlct = "Επιλέξτε έναν τίτλο και μετά πατήστε το κουμπί ανάγνωσης"
            msgSrch = "Βρείτε πρώτα τα έγγραφα που σας ενδιαφέρουν"
        Else
            msgSlct = "Select a title, and then press the button to read"
            msgSrch = "Find the documents that interest you first"
        End If

        If LstTitles.Items.Count = 0 Then
            MessageBox.Show(msgSrch, "Read Document", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If
        If (LstTitles.SelectedIndex = -1) Or (TxtBxTitle.Text.Length = 0) Then
            MessageBox.Show(msgSlct, "Read Document", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Until the read ends the list, the search, the read and the pages take no input, so no
        ' second read, paging or other title can start or change anything inside its waits. The
        ' window can still be closed: that ends the waits.
        LstTitles.Enabled = False
        BtnTitles.Enabled = False
        BtnAutoRead.Enabled = False
        GroupBox1.Enabled = False
        PrgrBar.Visible = True

        ' Marquee style makes the bar animate on its own; Timer1_Tick still steps its Value.
        PrgrBar.MarqueeAnimationSpeed = 50
        PrgrBar.Value = PrgrBar.Minimum
        PrgrBar.Style = ProgressBarStyle.Marquee
        LblWait.Visible = True

        ' The order is fixed: ask for the copy, wait up to 5 s, open it in the browser, wait 30 s,
        ' then ask for the delete. The delete is sent after the wait whether or not the browser
        ' finished loading, and also when the window was closed during a wait.
        MsgAns = ""
        ' The file name is URL-encoded so spaces or ampersands in a title do not break the posted
        ' fields.
        msgBook = "&FileName=" + Uri.EscapeDataString(FileLoad)

        Action = "CopyPDF_Lite"
        TblName = "Lite_pdf"
        ShowMessages(msgBook)
        TimWait = 5
        ' CreateDocText has already stored the copy reply, so a reply containing "true-" returns
        ' from this wait at once; otherwise the wait lasts the full five ticks.
        wait(TimWait)

        ' Clearing the stored reply here lets the next wait run its full 30 ticks; if it were left
        ' in place, a copy reply containing "true-" would end that wait at once.
        MsgAns = ""
        Dim URL As String = "http://www.docs-host.example/LoadPDF3.html?F=" + Uri.EscapeDataString(FileLoad)
        ' The browser is not started when the form was closed during the first wait.
        If Not Me.IsDisposed Then System.Diagnostics.Process.Start(URL)
        TimWait = 30
        ' Sets the bar's range to the 30-tick wait that follows.
        PrgrBar.Maximum = TimWait
        wait(TimWait)

        MsgAns = ""
        msgBook = "&FileName=" + Uri.EscapeDataString(FileLoad)
        Action = "DelPDF"
        TblName = "Lite_pdf"
        ShowMessages(msgBook)


        ' Restores the cursor and the controls that were disabled before the read.
        PrgrBar.Visible = False
        LblWait.Visible = False
        Me.Cursor = Cursors.Arrow
        LstTitles.Enabled = True
        BtnTitles.Enabled = True
        BtnAutoRead.Enabled = True
        GroupBox1.Enabled = True

    End Sub

    ''' <summary>
    ''' Counts Timer1 ticks, which come once per second because the designer sets Interval = 1000.
    ''' Time_1000 is reset first, so i is always 0 and the loop runs for "seconds" ticks. DoEvents
    ''' lets the ticks and the UI events run while it waits. A closed window ends the wait, since
    ''' its timer no longer ticks.
    ''' </summary>
    Sub wait(ByVal seconds As Integer)
        Static i As Integer
        Time_1000 = 0
        i = Time_1000
        Timer1.Start()
        ' A reply already stored that contains "true-" (the copy's) ends the wait early.
        Do While Time_1000 < i + seconds And Not Me.IsDisposed
            Application.DoEvents()
            If MsgAns.Contains("true-") Then
                Exit Do
            End If
        Loop
        Timer1.Stop()

    End Sub


    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Counts one tick for wait and advances the bar, stopping one below Maximum, so with Maximum
    ''' at 30 the value goes no higher than 29.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Time_1000 = Time_1000 + 1

        If PrgrBar.Value < PrgrBar.Maximum - 1 Then
            PrgrBar.Value += 1
        End If

    End Sub

    ''' <summary>
    ''' A click toggles the promotional text, while moving over the picture only shows it.
    ''' </summary>
    Private Sub PictureBoxMatMed_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxMatMed.MouseClick
        If RtxtBxPromot.Visible Then
            RtxtBxPromot.Visible = False
        Else
            RtxtBxPromot.Visible = True
        End If
    End Sub

    Private Sub PictureBoxMatMed_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxMatMed.MouseEnter
        RtxtBxPromot.Visible = True
    End Sub

    ''' <summary>
    ''' Sends the count again before page 1, so the total and MaxPage are refreshed too.
    ''' </summary>
    Private Sub BtnFirstPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFirstPage.Click
        CountTitles()
    End Sub

    ''' <summary>
    ''' Steps back one page but never below page 1: from page 1 the number stays 1 and the offset 0,
    ''' and from page 3 it becomes page 2 at offset 25.
    ''' </summary>
    Private Sub BtnPageBfr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPageBfr.Click
        Dim msgBook As String

        LstTitles.Items.Clear()
        PageNum = PageNum - 1
        If PageNum < 1 Then PageNum = 1
        CntFrom = ((PageNum - 1) * PageLen)
        If CntFrom < 0 Then CntFrom = 0
        TxtPageNum.Text = PageNum.ToString

        msgBook = "&&Fld1=" + CntFrom.ToString + "&Fld2=" + PageLen.ToString

        Action = "PagePDFBookTitles"
        TblName = "Lite_pdf"

        ShowMessages(msgBook)
    End Sub

    ''' <summary>
    ''' Moves forward only while PageNum is below the fractional page count. With 60 titles, 60 / 25
    ''' = 2.4, so pages 1 and 2 advance, while page 3 stays at offset 50; the request is sent even
    ''' when the page does not change.
    ''' </summary>
    Private Sub BtnNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNextPage.Click
        Dim msgBook As String
        If PageNum < CntBooks / PageLen Then
            PageNum = PageNum + 1
        End If
        CntFrom = ((PageNum - 1) * PageLen)
        If CntFrom > CntBooks Then CntFrom = CntBooks
        TxtPageNum.Text = PageNum.ToString

        LstTitles.Items.Clear()
        msgBook = "&&Fld1=" + CntFrom.ToString + "&Fld2=" + PageLen.ToString

        Action = "PagePDFBookTitles"
        TblName = "Lite_pdf"

        ShowMessages(msgBook)
    End Sub

    ''' <summary>
    ''' Computes the last page as the rounded-up count, the same way CreateBooksCount does: 60
    ''' titles give page 3 and offset 50.
    ''' </summary>
    Private Sub BtnLastPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLastPage.Click
        Dim msgBook As String
        PageNum = Int(CntBooks / PageLen)
        If (CntBooks Mod PageLen) > 0 Then
            PageNum = PageNum + 1
        End If
        ' With no titles the last page is page 1 at offset 0.
        If PageNum < 1 Then PageNum = 1
        CntFrom = ((PageNum - 1) * PageLen)

        If CntFrom > CntBooks Then CntFrom = CntBooks
        TxtPageNum.Text = PageNum.ToString

        LstTitles.Items.Clear()
        msgBook = "&&Fld1=" + CntFrom.ToString + "&Fld2=" + PageLen.ToString

        Action = "PagePDFBookTitles"
        TblName = "Lite_pdf"

        ShowMessages(msgBook)
    End Sub

    ''' <summary>
    ''' Val reads the leading number of the text, so empty or non-numeric text leaves 0 and is
    ''' refused. The page must lie between 1 and MaxPage, so before any count arrives MaxPage is 0
    ''' and every page is refused. Page 2 asks for offset 25.
    ''' </summary>
    Private Sub BtnGoToPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGoToPage.Click
        Dim PageGoTo As Integer
        Dim msgBook As String
        If TxtGotoPage.Text.Length > 0 Then
            PageGoTo = Val(TxtGotoPage.Text)
        End If
        If PageGoTo < 1 Or PageGoTo > MaxPage Then
            MessageBox.Show(RM.GetString("DocMb06") + " " + MaxPage.ToString, RM.GetString("Doc001"), MessageBoxButtons.OK)
            Exit Sub
        End If

        LstTitles.Items.Clear()
        PageNum = PageGoTo
        CntFrom = ((PageNum - 1) * PageLen)
        If CntFrom < 0 Then CntFrom = 0
        TxtPageNum.Text = PageNum.ToString
        msgBook = "&&Fld1=" + CntFrom.ToString + "&Fld2=" + PageLen.ToString

        Action = "PagePDFBookTitles"
        TblName = "Lite_pdf"

        ShowMessages(msgBook)

    End Sub


End Class
