Imports System
Imports System.String
Imports System.Xml
Imports System.Security
Imports System.Text
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Diagnostics
Public Class FrmPdfBooksLite

    ''' <summary>
    ''' Names the server operation for the next ShowMessages call. It is sent with the request and
    ''' chooses which branch handles the reply, so set it right before each call.
    ''' </summary>
    Dim Action As String
    Dim NoDblClk As Boolean
    Private Start As Integer = 0
    Private IndexOfSearchText As Integer = 0
    ''' <summary>
    ''' Holds the selected entry's title, not its id. It is used as the file name in the copy and
    ''' delete requests and in the page that is opened.
    ''' </summary>
    Private FileLoad As String
    ''' <summary>
    ''' Counts Timer1 ticks; wait resets it, treats each tick as one second and compares against it.
    ''' </summary>
    Private Time_1000 As Integer
    ''' <summary>
    ''' Holds the last raw reply from a count, copy or delete request. wait checks it for "true-",
    ''' so callers clear it before any request whose wait should not end early on an old reply.
    ''' </summary>
    Dim MsgAns As String
    Dim MsHover As Boolean
    ''' <summary>
    ''' Holds the length of the current wait; Timer1_Tick shows TimWait minus elapsed ticks as a
    ''' countdown.
    ''' </summary>
    Dim TimWait As Integer = 0
    Dim TblName As String
    ''' <summary>
    ''' Paging state: CntBooks is the server total, CntFrom the zero-based offset of a page's first
    ''' title, PageLen the titles per page and PageNum the one-based current page.
    ''' </summary>
    Dim CntBooks As Integer = 0
    Dim CntFrom As Integer = 0
    Dim PageLen As Integer = 25
    Dim PageNum As Integer = 0
    ''' <summary>
    ''' Only CreateBooksCount sets this, and it stays 0 until a count reply arrives. While it is 0,
    ''' BtnGoToPage_Click rejects every page.
    ''' </summary>
    Dim MaxPage As Integer = 0
    ' Reference to the “ResourceManager”.
    Dim RM As New System.Resources.ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(FrmPdfBooksLite).Assembly)

    ''' <summary>
    ''' W_AppLang 1 selects the Greek texts and any other value the English ones. The progress
    ''' widgets start hidden and are shown only by a read. CountTitles then loads the total and page
    ''' 1, so the list is filled when the form opens.
    ''' </summary>
    Private Sub FrmPdfBooksLite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NoDblClk = False
        If W_AppLang = 1 Then
            ToolTip1.ToolTipTitle = "Χρήσιμες Πληροφορίες Ομοιοπαθητικής"
        Else
            ToolTip1.ToolTipTitle = "Useful Homeopathy Info"
        End If
        PrgrBar.Visible = False
        LblWait.Visible = False
        TxtTimCount.Visible = False
        CountTitles()
    End Sub

    Private Sub FrmPdfBooksLite_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs on every close, whether from Exit, an expired check or the window itself.
        W_PDF_BOOKS = 0
    End Sub

    ''' <summary>
    ''' Returns True, after showing a message and closing the form, when W_Status is 110 or
    ''' W_DaysExpired is set; otherwise it returns False. Callers must stop their own work on True.
    ''' </summary>
    Public Function ExamDaysExpired() As Boolean

        Dim str1 As String
        Dim w As String

        If W_Status = 110 Then
            If W_AppLang = 1 Then
                w = "Δεν έχετε άδεια πρόσβασης στη βιβλιογραφία." + vbCrLf
                w = w + "Για να αποκτήσετε, επικοινωνήστε με το διαχειριστή" + vbCrLf
                w = w + "email ->  support@homeo-library.example"
            Else
                w = "You do not have permission to access the bibliography." + vbCrLf
                w = w + "To obtain, contact the administrator" + vbCrLf
                w = w + "email ->  support@homeo-library.example"
            End If
            MessageBox.Show(w, RM.GetString("OrgAnal"), MessageBoxButtons.OK)
            Close()
            Return True
        End If

        ' Reverses the last three "/" parts of W_ExpDate, so "a/b/c" becomes "c/b/a". This runs on
        ' every non-110 call, so W_ExpDate needs at least three parts or the index goes negative
        ' and throws.
        Dim parts As String() = W_ExpDate.Split(New Char() {CChar("/")})
        Dim number As Integer = parts.Length - 1
        str1 = parts(number) & "/" & parts(number - 1) & "/" & parts(number - 2)
        If W_AppLang = 1 Then
            w = "Η πρόσβαση στη Βιβλιογραφία έληξε την " + str1 + vbCrLf
            w = w + "Χρειάζεται ανανέωση η συμμετοχή σας στην πρόσβαση σε Βιβλιογραφία!!" + vbCrLf
            w = w + "Επικοινωνήστε με το διαχειριστή" + vbCrLf
            w = w + "email ->  support@homeo-library.example"
        Else
            w = "Access to the Bibliography has expired on " + str1 + vbCrLf
            w = w + "You need to renew your participation in the Bibliography!" + vbCrLf
            w = w + "Contact the administrator" + vbCrLf
            w = w + "email ->  support@homeo-library.example"
        End If
        ' Only the W_DaysExpired flag decides expiry; the parsed date appears only in the message
        ' text.
        If W_DaysExpired Then
            MessageBox.Show(w, RM.GetString("OrgAnal"), MessageBoxButtons.OK)
            Close()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Sends one request through WebBridge to the server script under W_WebSite, using the current
    ''' Action and TblName, and routes the reply by Action. The call is synchronous, so the reply is
    ''' handled before this returns. When Connect returns False, nothing is shown or stored.
    ''' </summary>
    Private Sub ShowMessages(ByVal View As String)
        Dim ErrorText As String
        Dim Linker As New WebBridge
        With Linker
            .URL = W_WebSite & "/ReadDocs_jalrolia.php"
            If W_PreFix = "hzeysi" Then
                .DbName = W_PreFix & "_regdb"
            End If
            .TblName = TblName
            .Action = Action
            ' Callers pass fragments that begin with "&". For example, "&FileName=x" makes the
            ' body "view=&FileName=x", so view is empty and each field arrives as its own form
            ' field.
            .PostData = "view=" + View
            ' Title replies are appended to LstTitles and the count reply sets the paging totals.
            ' Copy and delete replies are stored in MsgAns for wait to inspect.
            Select Case Action
                Case "papardeles"
                    If .Connect Then
                        ErrorText = .XMLResponse()
                        If ErrorText.Contains("Successful") = True Then
                            MessageBox.Show(RM.GetString("DocMb01"), RM.GetString("OrgAnal"), MessageBoxButtons.OK)
                        Else
                            MessageBox.Show(RM.GetString("DocMb02") + vbCrLf + ErrorText, RM.GetString("OrgAnal"), MessageBoxButtons.OK)
                        End If
                        Exit Sub
                    End If
                ' The reply is discarded; only the connection outcome is used.
                Case "RdWrNames"
                    If .Connect Then
                        Exit Sub
                    End If
                Case "RdPDFTitles"
                    If .Connect Then
                        CreateTitleList(.XMLResponse())
                        Exit Sub
                    End If
                Case "RdPDFBookTitles"
                    If .Connect Then
                        CreateTitleList(.XMLResponse())
                        Exit Sub
                    End If
                Case "PagePDFBookTitles"
                    If .Connect Then
                        CreateTitleList(.XMLResponse())
                        Exit Sub
                    End If
                Case "CountPDFBookTitles"
                    If .Connect Then
                        CreateBooksCount(.XMLResponse())
                        Exit Sub
                    End If
                Case "CopyPDF"
                    If .Connect Then
                        CreateDocText(.XMLResponse())
                        Exit Sub
                    End If
                Case "CopyPDFBook"
                    If .Connect Then
                        CreateDocText(.XMLResponse())
                        Exit Sub
                    End If
                Case "CopyPDFBook_Lite"
                    If .Connect Then
                        CreateDocText(.XMLResponse())
                        Exit Sub
                    End If
                Case "DelPDF"
                    If .Connect Then
                        CreateDocText(.XMLResponse())
                        Exit Sub
                    End If
            End Select
        End With
    End Sub

    Private Sub CreateDocText(ByVal XMLString As String)
        MsgAns = XMLString
    End Sub

    ''' <summary>
    ''' The reply must be plain integer text for Int to convert it. MaxPage is the rounded-up
    ''' quotient: 60 titles give Int(2.4) = 2, plus 1 for the remainder 10, so 3. 50 titles give 2
    ''' and 0 titles give 0.
    ''' </summary>
    Private Sub CreateBooksCount(ByVal XMLString As String)
        MsgAns = XMLString
        TxtAllTitles.Text = MsgAns
        CntBooks = Int(MsgAns)
        MaxPage = Int(CntBooks / PageLen)
        If (CntBooks Mod PageLen) > 0 Then MaxPage = MaxPage + 1
    End Sub

    ''' <summary>
    ''' Appends without clearing, so callers clear LstTitles first. A "0 results" reply only sets
    ''' the count to 0. Anything else must be XML with Messages/Doc elements, each holding DocId and
    ''' DocTitle children; malformed XML makes LoadXml throw.
    ''' </summary>
    Private Sub CreateTitleList(ByVal XMLString As String)
        If XMLString.Contains("0 results") = True Then
            TxtCount.Text = 0
        Else
            Dim TitleItem As IdText
            Dim Docid As String
            Dim DocTitle As String

            Dim XMlDoc As New XmlDocument
            XMlDoc.LoadXml(XMLString)
            Dim Nodes As XmlNodeList = XMlDoc.SelectNodes("Messages/Doc")
            For Each Node As XmlNode In Nodes
                Docid = Node.SelectSingleNode("DocId").InnerText
                DocTitle = Node.SelectSingleNode("DocTitle").InnerText
                TitleItem.id = Docid
                TitleItem.Val = DocTitle
                Me.LstTitles.Items.Add(TitleItem)
                ' When W_Status is 100, the check follows each add, so an empty list stops at
                ' exactly five entries with a message.
                If W_Status = 100 Then
                    If LstTitles.Items.Count >= 5 Then
                        MessageBox.Show(RM.GetString("DocMb05"), RM.GetString("OrgAnal"), MessageBoxButtons.OK)
                        Exit For
                    End If
                End If
            Next
            ' Shows the entries on the current page, not the server total kept in CntBooks.
            TxtCount.Text = LstTitles.Items.Count.ToString
        End If
    End Sub

    ''' <summary>
    ''' Lets digits and control keys such as Backspace through; replacing any other character with
    ''' Chr(0) drops the keystroke.
    ''' </summary>
    Private Sub TxtGotoPage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGotoPage.KeyPress
        If (Not (Char.IsNumber(e.KeyChar)) AndAlso (Not (Char.IsControl(e.KeyChar)))) Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Validates one to three comma-separated terms and sends them as FldNum and Fld1 to Fld3.
    ''' Terms are not trimmed, so "abc, de" passes with a second term of " de" at length 3. "abc,de"
    ''' fails because "de" has length 2, and four or more terms go to Case Else.
    ''' </summary>
    Private Sub BtnTitles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTitles.Click
        Dim FldNum As Integer
        Dim param As String = ""
        Dim SearchStr As String
        If ExamDaysExpired() Then
            Close()
            Exit Sub
        End If

        ' The list is cleared before validation, so a rejected search leaves it empty.
        LstTitles.Items.Clear()
        If W_AppLang = 1 Then
            SearchStr = "Εισάγετε από ένα έως τρία πεδία χωρισμένα με κόμμα."
            SearchStr = SearchStr + vbCrLf + "Κάθε πεδίο θα έχει τουλάχιστον τρεις χαρακτήρες."
        Else
            SearchStr = " Enter from one to three comma separated fields."
            SearchStr = SearchStr + vbCrLf + "Each field will have at least three characters."
        End If
        Dim words As String() = TxtBxSearch.Text.Split(New Char() {","c})
        Dim number As Integer = words.Length - 1
        Select Case number
            Case 0
                If words(0).Length < 3 Then
                    MessageBox.Show(SearchStr, "Find Records")
                    Exit Sub
                End If
                FldNum = 1
                param = "&FldNum=" & FldNum.ToString & "&Fld1=" & Uri.EscapeDataString(words(0))
            Case 1
                If words(0).Length < 3 Or words(number).Length < 3 Then
                    MessageBox.Show(SearchStr, "Find Records")
                    Exit Sub
                End If
                FldNum = 2
                param = "&FldNum=" & FldNum.ToString & "&Fld1=" & Uri.EscapeDataString(words(0)) & "&Fld2=" & Uri.EscapeDataString(words(1))
            Case 2
                If words(0).Length < 3 Or words(1).Length < 3 Or words(number).Length < 3 Then
                    MessageBox.Show(SearchStr, "Find Records")
                    Exit Sub
                End If
                FldNum = 3
                param = "&FldNum=" & FldNum.ToString & "&Fld1=" & Uri.EscapeDataString(words(0)) & "&Fld2=" & Uri.EscapeDataString(words(1)) & "&Fld3=" & Uri.EscapeDataString(words(2))
            Case Else
                MessageBox.Show(SearchStr + Err.Description + "", "Add/Del Records")
                Exit Sub
        End Select
        ' ShowMessages reads these fields, so they must be set before the call.
        Action = "RdPDFBookTitles"
        TblName = "Lite_PdfBooks"
        ShowMessages(param)

    End Sub

    ''' <summary>
    ''' Kills each Internet Explorer, Chrome, Opera or Firefox process whose main window title
    ''' contains "/bar2.html". It always returns True.
    ''' </summary>
    Function CloseBrowser() As Boolean
        Dim processList As Process()

        processList = Process.GetProcessesByName("Iexplore")

        For Each proc As Process In processList
            If proc.MainWindowTitle.Contains("/bar2.html") Then
                proc.Kill()
            End If
        Next proc

        processList = Process.GetProcessesByName("chrome")

        For Each proc As Process In processList
            If proc.MainWindowTitle.Contains("/bar2.html") Then
                proc.Kill()
            End If
        Next proc

        processList = Process.GetProcessesByName("opera")

        For Each proc As Process In processList
            If proc.MainWindowTitle.Contains("/bar2.html") Then
                proc.Kill()
            End If
        Next proc

        processList = Process.GetProcessesByName("firefox")

        For Each proc As Process In processList
            If proc.MainWindowTitle.Contains("/bar2.html") Then
                proc.Kill()
            End If
        Next proc
        Return True
    End Function

    ''' <summary>
    ''' Keys.Control must match exactly, so Ctrl alone plus a key is swallowed while Ctrl+Shift
    ''' combinations pass.
    ''' </summary>
    Private Sub RTxtDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Modifiers = Keys.Control Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The title, not the id, becomes FileLoad and is later sent as the file name.
    ''' </summary>
    Private Sub LstTitles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstTitles.SelectedIndexChanged

        Dim TitleItem As IdText

        TitleItem = LstTitles.SelectedItem
        TxtBxTitle.Text = TitleItem.Val
        FileLoad = TitleItem.Val
    End Sub

    ''' <summary>
    ''' A read needs a non-empty list and a selection. It sends a copy request and waits up to 5
    ''' seconds, opens the page in the default browser, waits 25 seconds, then sends a delete
    ''' request and restores the controls.
    ''' </summary>
    Private Sub BtnAutoRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAutoRead.Click
        Dim params As String
        Dim msgSlct As String
        Dim msgSrch As String
        Dim URL As String
        If W_AppLang = 1 Then
            msgSlct = "Επιλέξτε έναν τίτλο και μετά πατήστε το κουμπί ανάγνωσης"
            msgSrch = "Βρείτε πρώτα τα έγγραφα που σας ενδιαφέρουν"
        Else
            msgSlct = "Select a title, and then press the button to read"
            msgSrch = "Find the documents that interest you first"
        End If
        If LstTitles.Items.Count = 0 Then
            MessageBox.Show(msgSrch, "Read Document", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If (LstTitles.SelectedIndex = -1) Or (TxtBxTitle.Text.Length = 0) Then
            MessageBox.Show(msgSlct, "Read Document", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        ' Until the read ends the list, the search, the read and the pages take no input, so no
        ' second read, paging or other title can start or change anything inside its waits. The
        ' window can still be closed: that ends the waits.
        LstTitles.Enabled = False
        BtnTitles.Enabled = False
        BtnAutoRead.Enabled = False
        GroupBox1.Enabled = False
        PrgrBar.Visible = True
        PrgrBar.MarqueeAnimationSpeed = 50
        PrgrBar.Value = PrgrBar.Minimum
        PrgrBar.Style = ProgressBarStyle.Marquee
        ' Clearing first means only this copy's reply can end the first wait early.
        MsgAns = ""
        params = "&FileName=" + Uri.EscapeDataString(FileLoad)
        Action = "CopyPDFBook_Lite"
        ShowMessages(params)
        ' Set before wait so the tick handler's countdown uses the current length.
        TimWait = 5
        wait(TimWait)
        ' Nothing fills MsgAns during the next wait, so it runs its full 25 ticks unless the
        ' window closes.
        MsgAns = ""
        URL = "http://www.homeo-library.example/LoadPDF3.html?F=" + Uri.EscapeDataString(FileLoad)
        ' A window closed during the wait opens no page, but its copy is still deleted below.
        If Not IsDisposed Then Process.Start(URL)
        TimWait = 25
        ' The tick handler stops the bar one step below this maximum.
        PrgrBar.Maximum = TimWait
        wait(TimWait)
        If Not IsDisposed Then TxtTimCount.Visible = True
        ' Cleared so the stored text is the delete reply alone.
        MsgAns = ""
        params = "&FileName=" + Uri.EscapeDataString(FileLoad)
        Action = "DelPDF"
        ShowMessages(params)
        ' A window closed during the waits has no controls left to reset.
        If IsDisposed Then Exit Sub
        PrgrBar.Visible = False
        LblWait.Visible = False
        TxtTimCount.Visible = False
        Cursor = Cursors.Arrow
        LstTitles.Enabled = True
        BtnTitles.Enabled = True
        BtnAutoRead.Enabled = True
        GroupBox1.Enabled = True

    End Sub

    ''' <summary>
    ''' The count request fills CntBooks and MaxPage before the page request, and wait(1) pauses one
    ''' tick in between. Page 1 always starts at offset 0 and asks for PageLen titles.
    ''' </summary>
    Private Sub CountTitles()
        Dim params As String = ""
        Action = "CountPDFBookTitles"
        TblName = "Lite_PdfBooks"
        ShowMessages(params)
        wait(1)
        PageNum = 1
        CntFrom = (PageNum - 1) * PageLen
        If CntFrom > CntBooks Then CntFrom = CntBooks
        TxtPageNum.Text = PageNum.ToString
        LstTitles.Items.Clear()
        params = "&&Fld1=" + CntFrom.ToString + "&Fld2=" + PageLen.ToString
        Action = "PagePDFBookTitles"
        TblName = "Lite_PdfBooks"
        ShowMessages(params)
    End Sub

    ''' <summary>
    ''' Compares against the unrounded quotient. With 60 titles, 60/25 is 2.4, so page 2 moves to 3
    ''' and page 3 stays put. With 50 titles the quotient is 2.0, so page 2 stays. The current page
    ''' is reloaded even when it does not change.
    ''' </summary>
    Private Sub BtnNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNextPage.Click
        Dim params As String
        If PageNum < (CntBooks / PageLen) Then
            PageNum = PageNum + 1
        End If
        CntFrom = (PageNum - 1) * PageLen
        If CntFrom > CntBooks Then CntFrom = CntBooks
        TxtPageNum.Text = PageNum.ToString
        LstTitles.Items.Clear()
        params = "&&Fld1=" + CntFrom.ToString + "&Fld2=" + PageLen.ToString
        Action = "PagePDFBookTitles"
        TblName = "Lite_PdfBooks"
        ShowMessages(params)

    End Sub

    ''' <summary>
    ''' Floors at page 1, so the offset never goes below 0.
    ''' </summary>
    Private Sub BtnPageBfr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPageBfr.Click
        Dim params As String
        LstTitles.Items.Clear()
        PageNum = PageNum - 1
        If PageNum < 1 Then PageNum = 1
        CntFrom = (PageNum - 1) * PageLen
        If CntFrom < 0 Then CntFrom = 0
        TxtPageNum.Text = PageNum.ToString
        params = "&&Fld1=" + CntFrom.ToString + "&Fld2=" + PageLen.ToString
        Action = "PagePDFBookTitles"
        TblName = "Lite_PdfBooks"
        ShowMessages(params)

    End Sub

    Private Sub BtnFirstPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFirstPage.Click
        CountTitles()
    End Sub

    ''' <summary>
    ''' Uses the same rounding as MaxPage, so 60 titles give page 3 at offset 50. With 0 titles it
    ''' falls back to page 1 at offset 0.
    ''' </summary>
    Private Sub BtnLastPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLastPage.Click
        PageNum = Int(CntBooks / PageLen)
        If (CntBooks Mod PageLen) > 0 Then PageNum = PageNum + 1
        If PageNum < 1 Then PageNum = 1
        Dim params As String
        CntFrom = (PageNum - 1) * PageLen
        If CntFrom > CntBooks Then CntFrom = CntBooks
        TxtPageNum.Text = PageNum.ToString
        LstTitles.Items.Clear()
        params = "&&Fld1=" + CntFrom.ToString + "&Fld2=" + PageLen.ToString
        Action = "PagePDFBookTitles"
        TblName = "Lite_PdfBooks"
        ShowMessages(params)

    End Sub

    ''' <summary>
    ''' Empty text leaves PageSel at 0, which is rejected. Val reads leading digits, so "007"
    ''' selects page 7.
    ''' </summary>
    Private Sub BtnGoToPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGoToPage.Click
        Dim PageSel As Integer
        If TxtGotoPage.Text.Length > 0 Then PageSel = Val(TxtGotoPage.Text)
        If (PageSel < 1) Or (PageSel > MaxPage) Then
            MessageBox.Show(RM.GetString("DocMb06") & " " + MaxPage.ToString, RM.GetString("DocMb00"), MessageBoxButtons.OK)
        Else
            LstTitles.Items.Clear()
            PageNum = PageSel
            CntFrom = (PageNum - 1) * PageLen
            If CntFrom < 0 Then CntFrom = 0
            TxtPageNum.Text = PageNum.ToString
            Dim params As String = "&&Fld1=" + CntFrom.ToString + "&Fld2=" + PageLen.ToString
            Action = "PagePDFBookTitles"
            TblName = "Lite_PdfBooks"
            ShowMessages(params)
        End If
    End Sub

    ''' <summary>
    ''' Pumps messages with DoEvents so Timer1 can tick and the form stays live while this runs.
    ''' Other handlers can run inside the loop too, which is why BtnAutoRead_Click disables its
    ''' controls. startTime is always 0 because the counter is reset just before, so the loop waits
    ''' seconds ticks.
    ''' </summary>
    Sub wait(ByVal seconds As Integer)
        Time_1000 = 0
        Static startTime As Integer
        startTime = Time_1000
        Timer1.Start()
        ' A reply already stored ("true-" from the copy) ends the wait at once, and so does a
        ' closed window, whose timer no longer ticks.
        Do While Time_1000 < (startTime + seconds) And Not IsDisposed
            System.Windows.Forms.Application.DoEvents()
            If MsgAns.Contains("true-") Then Exit Do
        Loop
        Timer1.Stop()
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Close()

    End Sub

    ''' <summary>
    ''' Advances the elapsed count, moves the bar at most to one below its maximum and shows the
    ''' remaining count; with TimWait 25, after 3 ticks the box shows 22.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Time_1000 = Time_1000 + 1
        If (PrgrBar.Value < (PrgrBar.Maximum - 1)) Then
            PrgrBar.Value = PrgrBar.Value + 1
        End If
        TxtTimCount.Text = (TimWait - Time_1000).ToString
    End Sub
End Class
