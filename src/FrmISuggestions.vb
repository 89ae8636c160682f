''' <summary>
''' Shows a paged, searchable list of suggestion titles fetched from a web service, and the text of
''' one chosen title. Every request goes through ShowMessages, which reads the Action and TblName
''' fields set just before the call, posts through WebBridge, and passes the response to the handler
''' for that action: a count, a title list or document text. The count sets CntBooks and MaxPage,
''' which the page buttons use to turn a page number into the offset CntFrom sent with each page
''' request. Reading and searching first pass the ExamDaysExpired check, which closes the form when
''' access is refused or has run out.
''' </summary>
Public Class FrmISuggestions
    Dim Action As String
    Dim Start As Integer = 0
    Dim IndexOfSearchText As Integer = 0
    Dim MsgAns As String
    Dim TblName As String
    ''' <summary>
    ''' CntBooks holds the total from the last count request. CntFrom is the zero-based offset of
    ''' the first title on the page. PageNum is 1-based and MaxPage is the number of pages.
    ''' </summary>
    Dim CntBooks As Integer = 0
    Dim CntFrom As Integer = 0
    ''' <summary>
    ''' Titles per page; every page request sends it as Fld2.
    ''' </summary>
    Dim PageLen As Integer = 25
    Dim PageNum As Integer = 0
    Dim MaxPage As Integer = 0
    Dim RM As New Resources.ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(FrmISuggestions).Assembly)

    Private Sub FrmISuggestions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Resets the shared W_SUGGESTIONS value to 0 when the form closes.
        W_SUGGESTIONS = 0
    End Sub

    Private Sub FrmISuggestions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If W_AppLang = 1 Then
            ToolTip1.ToolTipTitle = "Προτάσεις Διαδικτύου"
        Else
            ToolTip1.ToolTipTitle = "Internet Suggestions"
        End If
        ' Loads the total and the first page as soon as the form opens.
        CountTitles()
    End Sub
    ''' <summary>
    ''' Returns True, after showing a message and closing the form, when W_Status is 110 or when
    ''' W_DaysExpired is set; otherwise it returns False. The expiry message is built even when it
    ''' is not shown.
    ''' </summary>
    Function ExamDaysExpired() As Boolean
        Dim sMsg As String
        If W_Status = 110 Then
            If W_AppLang = 1 Then
                sMsg = "Δεν έχετε άδεια πρόσβασης στη βιβλιογραφία." & vbCrLf
                sMsg += "Για να αποκτήσετε, επικοινωνήστε με το διαχειριστή" & vbCrLf
                sMsg += "email ->  admin@library-support.example"
            Else
                sMsg = "You do not have permission to access the bibliography." & vbCrLf
                sMsg += "To obtain, contact the administrator" & vbCrLf
                sMsg += "email ->  admin@library-support.example"
            End If
            MessageBox.Show(sMsg, RM.GetString("OrgAnal"), MessageBoxButtons.OK)
            Me.Close()
            Return True
        End If
        ' W_ExpDate needs at least three slash-separated parts, or Dirs(Pos - 2) is out of range.
        ' The last three parts are shown in reverse order, so "x/y/z" appears as "z/y/x".
        Dim Dirs() As String = W_ExpDate.Split("/"c)
        Dim Pos As Integer = Dirs.Length - 1
        Dim ExpDate As String = Dirs(Pos) & "/" & Dirs(Pos - 1) & "/" & Dirs(Pos - 2)
        If W_AppLang = 1 Then
            sMsg = "Η πρόσβαση στη Βιβλιογραφία έληξε την " & ExpDate & vbCrLf
            sMsg += "Χρειάζεται ανανέωση η συμμετοχή σας στην πρόσβαση σε Βιβλιογραφία!!" & vbCrLf
            sMsg += "Επικοινωνήστε με το διαχειριστή" & vbCrLf
            sMsg += "email ->  admin@library-support.example"
        Else
            sMsg = "Access to the Bibliography has expired on " & ExpDate & vbCrLf
            sMsg += "You need to renew your participation in the Bibliography!" & vbCrLf
            sMsg += "Contact the administrator" & vbCrLf
            sMsg += "email ->  admin@library-support.example"
        End If
        If W_DaysExpired = True Then
            MessageBox.Show(sMsg, RM.GetString("OrgAnal"), MessageBoxButtons.OK)
            Me.Close()
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' View is sent as "view=" followed by the query fragment the caller built, so Action and
    ''' TblName must be set before the call. When Connect returns False nothing is shown and neither
    ''' the list nor the text changes. For RdWrNames a successful connect does nothing with the
    ''' response.
    ''' </summary>
    Private Sub ShowMessages(ByVal View As String)
        Dim ret As String
        Dim WebBr As New WebBridge
        With WebBr
            .URL = W_WebSite & "/ReadDocs_jalrolia.php"
            ' DbName is set only for this one prefix value.
            If W_PreFix = "hzeysi" Then .DbName = W_PreFix & "_regdb"
            .TblName = TblName
            .Action = Action
            .PostData = "view=" & View
            Select Case Action
                Case "papardeles"
                    If .Connect Then
                        ret = .XMLResponse
                        ' Success is judged only by the response containing "Successful";
                        ' otherwise the raw response is shown under the error text.
                        If ret.Contains("Successful") Then
                            MessageBox.Show(RM.GetString("DocMb01"), RM.GetString("ISugg00"), MessageBoxButtons.OK)
                        Else
                            MessageBox.Show(RM.GetString("DocMb02") & vbCrLf & ret, RM.GetString("ISugg00"), MessageBoxButtons.OK)
                        End If
                        Exit Sub
                    End If
                Case "RdWrNames"
                    If .Connect Then
                        Exit Sub
                    End If
                Case "RdTitles"
                    If .Connect Then
                        CreateTitleList(.XMLResponse)
                        Exit Sub

                    End If
                Case "RdSuggestion"
                    If .Connect Then
                        CreateDocText(.XMLResponse)
                        Exit Sub
                    End If
                Case "CountPDFBookTitles"
                    If .Connect Then
                        CreateBooksCount(.XMLResponse)
                        Exit Sub
                    End If
                Case "PagePDFBookTitles"
                    If .Connect Then
                        CreateTitleList(.XMLResponse)
                        Exit Sub
                    End If
                Case "RdPDFBookTitles"
                    If .Connect Then
                        CreateTitleList(.XMLResponse)
                        Exit Sub
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' The response must be a plain number, because Int on non-numeric text throws. MaxPage rounds
    ''' up: 60 titles with PageLen 25 gives Int(2.4) = 2, and the remainder of 10 adds a third page.
    ''' </summary>
    Private Sub CreateBooksCount(ByVal XMLString As String)
        MsgAns = XMLString
        TxtAllTitles.Text = MsgAns
        CntBooks = Int(MsgAns)
        MaxPage = Int(CntBooks / PageLen)
        If CntBooks Mod PageLen > 0 Then MaxPage += 1
    End Sub
    ''' <summary>
    ''' Adds to LstTitles without clearing it, so callers clear the list first. Each Messages/Doc
    ''' node needs DocId and DocTitle children; if one is missing, SelectSingleNode returns Nothing
    ''' and reading InnerText throws. TxtCount then shows how many titles are in the list.
    ''' </summary>
    Private Sub CreateTitleList(ByVal XMLString As String)
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim xmlNodeList As System.Xml.XmlNodeList
        Dim xmlNode As System.Xml.XmlNode
        Dim IdStr As String
        Dim NameStr As String
        Dim item As IdText
        xmlDoc.LoadXml(XMLString)
        xmlNodeList = xmlDoc.SelectNodes("Messages/Doc")
        For Each xmlNode In xmlNodeList
            IdStr = xmlNode.SelectSingleNode("DocId").InnerText
            NameStr = xmlNode.SelectSingleNode("DocTitle").InnerText
            item.id = IdStr
            item.Val = NameStr
            LstTitles.Items.Add(item)
            ' When W_Status is 100 the list stops at five titles and the message is shown once.
            If W_Status = 100 Then
                If LstTitles.Items.Count >= 5 Then
                    MessageBox.Show(RM.GetString("DocMb05"), RM.GetString("ISugg00"), MessageBoxButtons.OK)
                    Exit For
                End If
            End If
        Next
        TxtCount.Text = LstTitles.Items.Count.ToString
    End Sub
    Private Sub CreateDocText(ByVal XMLString As String)
        RTxtDoc.Text = XMLString
    End Sub


    ''' <summary>
    ''' The count request runs before the page request, so CntBooks and MaxPage are set before
    ''' paging starts. The page then begins at offset 0 with PageLen titles. BtnFirstPage reuses
    ''' this method, so going back to page 1 also refreshes the count.
    ''' </summary>
    Private Sub CountTitles()
        Dim QuryStr As String = ""
        Action = "CountPDFBookTitles"
        TblName = "Suggetions"
        ShowMessages(QuryStr)
        PageNum = 1

        CntFrom = (PageNum - 1) * PageLen
        If CntFrom > CntBooks Then CntFrom = CntBooks
        TxtPageNum.Text = PageNum.ToString

        LstTitles.Items.Clear()
        QuryStr = "&&Fld1=" & CntFrom.ToString & "&Fld2=" & PageLen.ToString
        Action = "PagePDFBookTitles"
        TblName = "Suggetions"
        ShowMessages(QuryStr)
    End Sub

    Private Sub BtnRdDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRdDoc.Click
        If ExamDaysExpired() Then
            Me.Close()
            Exit Sub
        End If
        ' The old text is cleared before the checks, so a refused or failed read leaves the box
        ' empty.
        RTxtDoc.Clear()
        If LstTitles.Items.Count < 1 Then
            MessageBox.Show(RM.GetString("DocMb04"), RM.GetString("ISugg00"), MessageBoxButtons.OK)
            Exit Sub
        End If
        If LstTitles.SelectedIndex < 0 Then
            MessageBox.Show(RM.GetString("DocMb04"), RM.GetString("ISugg00"), MessageBoxButtons.OK)
            Exit Sub
        End If
        ' List items are the IdText values added by CreateTitleList; the id is what the server
        ' receives as DocId.
        Dim item As IdText = DirectCast(LstTitles.SelectedItem, IdText)
        Action = "RdSuggestion"
        Dim QuryStr As String = "&DocId=" & item.id
        ShowMessages(QuryStr)
    End Sub

    Private Sub LstTitles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTitles.SelectedIndexChanged
        ' Clearing the list for a new page or search leaves no selected item.
        If LstTitles.SelectedIndex < 0 Then Exit Sub
        Dim item As IdText = DirectCast(LstTitles.SelectedItem, IdText)
        ' Copies the selected title into TxtBxTitle.
        TxtBxTitle.Text = item.Val
    End Sub

    Private Sub BtnTitles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTitles.Click
        Dim msg As String
        Dim sArr() As String
        Dim SrchStr As String = ""
        Dim Pos As Integer
        If ExamDaysExpired() Then
            Me.Close()
            Exit Sub
        End If
        LstTitles.Items.Clear()
        If W_AppLang = 1 Then
            msg = "Εισάγετε από ένα έως τρία πεδία χωρισμένα με κόμμα."
            msg &= vbCrLf & "Κάθε πεδίο θα έχει τουλάχιστον τρεις χαρακτήρες."
        Else
            msg = " Enter from one to three comma separated fields."
            msg &= vbCrLf & "Each field will have at least three characters."
        End If
        ' Pos is the index of the last field. Every field is checked for three characters and sent
        ' URL-encoded. "heart,liver" sends "&FldNum=2&Fld1=heart&Fld2=liver".
        sArr = TxtBxSearch.Text.Split(","c)
        Pos = sArr.Length - 1
        Select Case Pos
            Case 0
                If sArr(0).Length < 3 Then
                    MessageBox.Show(msg, "Find Records")
                    Exit Sub
                End If
                SrchStr = "&FldNum=" & (Pos + 1).ToString
                SrchStr &= "&Fld1=" & Uri.EscapeDataString(sArr(0))
            Case 1
                If sArr(0).Length < 3 Or sArr(1).Length < 3 Then
                    MessageBox.Show(msg, "Find Records")
                    Exit Sub
                End If
                SrchStr = "&FldNum=" & (Pos + 1).ToString
                SrchStr &= "&Fld1=" & Uri.EscapeDataString(sArr(0)) & "&Fld2=" & Uri.EscapeDataString(sArr(1))
            Case 2
                If sArr(0).Length < 3 Or sArr(1).Length < 3 Or sArr(2).Length < 3 Then
                    MessageBox.Show(msg, "Find Records")
                    Exit Sub
                End If
                SrchStr = "&FldNum=" & (Pos + 1).ToString
                SrchStr &= "&Fld1=" & Uri.EscapeDataString(sArr(0)) & "&Fld2=" & Uri.EscapeDataString(sArr(1)) & "&Fld3=" & Uri.EscapeDataString(sArr(2))
            Case Else
                ' Reached when the text holds more than three comma-separated fields.
                MessageBox.Show(msg & Err.Description, "Add/Del Records")
                Exit Sub
        End Select
        ' Search results go to the same list handler as a page, but PageNum and the page box are
        ' not changed.
        Action = "RdPDFBookTitles"
        TblName = "Suggetions"
        ShowMessages(SrchStr)

    End Sub

    Private Sub BtnGoToPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGoToPage.Click
        Dim PgVal As Integer
        ' Val reads only the leading number, so "3a" gives 3, while empty or non-numeric text
        ' leaves 0 and fails the range check. MaxPage stays 0 until a count succeeds, and until
        ' then every page number is refused.
        If TxtGotoPage.Text.Length > 0 Then PgVal = Val(TxtGotoPage.Text)
        If PgVal < 1 Or PgVal > MaxPage Then
            MessageBox.Show(RM.GetString("DocMb06") & " " & MaxPage.ToString, RM.GetString("ISugg00"), MessageBoxButtons.OK)
            Exit Sub
        End If
        LstTitles.Items.Clear()
        PageNum = PgVal
        ' For example, page 4 gives offset 75.
        CntFrom = (PageNum - 1) * PageLen
        If CntFrom < 0 Then CntFrom = 0
        TxtPageNum.Text = PageNum.ToString

        Dim QuryStr As String = "&&Fld1=" & CntFrom.ToString & "&Fld2=" & PageLen.ToString
        Action = "PagePDFBookTitles"
        TblName = "Suggetions"
        ShowMessages(QuryStr)
    End Sub

    Private Sub BtnLastPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLastPage.Click
        ' Uses the same rounding as CreateBooksCount: 60 titles gives page 3 at offset 50, which
        ' asks for 25 titles and gets the last 10.
        PageNum = Int(CntBooks / PageLen)
        If CntBooks Mod PageLen > 0 Then PageNum += 1
        ' With no titles the last page is page 1 at offset 0.
        If PageNum < 1 Then PageNum = 1
        CntFrom = (PageNum - 1) * PageLen
        If CntFrom > CntBooks Then CntFrom = CntBooks
        TxtPageNum.Text = PageNum.ToString

        LstTitles.Items.Clear()
        Dim QuryStr As String = "&&Fld1=" & CntFrom.ToString & "&Fld2=" & PageLen.ToString
        Action = "PagePDFBookTitles"
        TblName = "Suggetions"
        ShowMessages(QuryStr)
    End Sub

    Private Sub BtnNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNextPage.Click
        ' Compares with the unrounded quotient, so paging stops on the last partial page. With 60
        ' titles, page 2 < 2.4 moves to page 3, and page 3 stays. With 50 titles, page 2 is not <
        ' 2, so it stays.
        If PageNum < (CntBooks / PageLen) Then PageNum += 1

        CntFrom = (PageNum - 1) * PageLen
        If CntFrom > CntBooks Then CntFrom = CntBooks
        TxtPageNum.Text = PageNum.ToString

        LstTitles.Items.Clear()
        Dim QuryStr As String = "&&Fld1=" & CntFrom.ToString & "&Fld2=" & PageLen.ToString
        Action = "PagePDFBookTitles"
        TblName = "Suggetions"
        ShowMessages(QuryStr)
    End Sub

    Private Sub BtnPageBfr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPageBfr.Click
        LstTitles.Items.Clear()
        ' On page 1 the page stays at 1 but is still requested again.
        PageNum -= 1
        If PageNum < 1 Then PageNum = 1

        CntFrom = (PageNum - 1) * PageLen
        If CntFrom < 0 Then CntFrom = 0
        TxtPageNum.Text = PageNum.ToString

        Dim QuryStr As String = "&&Fld1=" & CntFrom.ToString & "&Fld2=" & PageLen.ToString
        Action = "PagePDFBookTitles"
        TblName = "Suggetions"
        ShowMessages(QuryStr)
    End Sub

    Private Sub BtnFirstPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFirstPage.Click
        CountTitles()
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    Private Sub RTxtDoc_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RTxtDoc.LinkClicked
        Dim LinkText As String = e.LinkText
        Dim LinkUri As Uri = Nothing
        If LinkText.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then LinkText = Uri.UriSchemeHttp & Uri.SchemeDelimiter & LinkText
        If Not Uri.TryCreate(LinkText, UriKind.Absolute, LinkUri) Then Exit Sub
        If LinkUri.Scheme <> Uri.UriSchemeHttp AndAlso LinkUri.Scheme <> Uri.UriSchemeHttps AndAlso LinkUri.Scheme <> Uri.UriSchemeMailto Then Exit Sub
        Process.Start(LinkUri.AbsoluteUri)
    End Sub
End Class
