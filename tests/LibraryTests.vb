Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Reflection
Imports OrganonAnalysis_Lite_jalrolia.Global

''' <summary>
''' The library windows (materia medica PDFs, PDF books, internet suggestions), opened from the main
''' window's menu and read from the document stand-in. "Docs", "Books" and "Sugg" name the windows.
''' </summary>
Public Class LibraryTests

    ''' <summary>
    ''' The start of the message the windows show when a search field is refused; the tests below
    ''' get it for the two-letter fields of "calc,su", "ca,sul", "of,the" and "ex,rubrics".
    ''' </summary>
    Private Const Fields As String = "Εισάγετε από ένα έως τρία πεδία χωρισμένα με κόμμα."

    ''' <summary>
    ''' Zeroes W_PdfDOCUMENTS, W_PDF_BOOKS and W_SUGGESTIONS before the menu click, so each test
    ''' opens its window from the same state whatever an earlier test left. Any w other than "Docs"
    ''' or "Books" opens the suggestions window.
    ''' </summary>
    Private Shared Function Open(main As OrgAnaLite_Menu, w As String) As Form
        W_PdfDOCUMENTS = 0 : W_PDF_BOOKS = 0 : W_SUGGESTIONS = 0
        If w = "Docs" Then main.MenuItem_16.PerformClick() : Return Opened(Of FrmPdfDocsLite)()
        If w = "Books" Then main.MenuItem_18_Info.PerformClick() : Return Opened(Of FrmPdfBooksLite)()
        main.MenuItem_17_Suggestions.PerformClick()
        Return Opened(Of FrmISuggestions)()
    End Function

    ''' <summary>The stand-in store's rows of the window's table (id|title|...).</summary>
    Private Shared Function Store(w As String) As String()()
        ' Reads the store file that the build copies beside WebStub.exe, four folders above the
        ' startup folder. It drops blank and "#" lines as WebStub's StoreLines does, so the rows
        ' are the ones the server lists.
        Dim tbl As String = If(w = "Docs", "Lite_pdf", If(w = "Books", "Lite_PdfBooks", "Suggetions"))
        Return File.ReadAllLines(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "stubs", "WebStub", "store", tbl & ".txt")) _
            .Where(Function(l) l.Trim() <> "" AndAlso Not l.StartsWith("#")).Select(Function(l) l.Split("|"c)).ToArray()
    End Function

    ''' <summary>
    ''' The expected search answer keeps, in file order, each title that holds every comma-separated
    ''' part, trimmed and ignoring case, as WebStub's Has does; "calc, sul,hep" checks "calc", "sul"
    ''' and "hep". It doesn't refuse short fields, so only accepted searches go through it.
    ''' </summary>
    Private Shared Function Matching(w As String, search As String) As String()
        Dim parts As String() = search.Split(","c)
        Return Store(w).Select(Function(r) r(1)).Where(Function(t) parts.All(Function(p) t.IndexOf(p.Trim(), StringComparison.OrdinalIgnoreCase) >= 0)).ToArray()
    End Function

    ''' <summary>
    ''' Searches nested controls too and takes the first match; an unknown name throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Shared Function C(f As Form, name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    ''' <summary>
    ''' Text goes into TxtGotoPage for BtnGoToPage and into TxtBxSearch for any other button.
    ''' PerformClick runs the handler before returning, so the next assertion sees its result.
    ''' </summary>
    Private Shared Sub Click(f As Form, name As String, Optional text As String = Nothing)
        If text IsNot Nothing Then C(f, If(name = "BtnGoToPage", "TxtGotoPage", "TxtBxSearch")).Text = text
        DirectCast(C(f, name), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Items that aren't IdText make Cast throw; each title is the item's Val.
    ''' </summary>
    Private Shared Function Listed(f As Form) As String()
        Return DirectCast(C(f, "LstTitles"), ListBox).Items.Cast(Of IdText)().Select(Function(i) i.Val).ToArray()
    End Function

    ''' <summary>
    ''' A success gives "status content-type body". Any WebException, a 404 included, gives only its
    ''' message, so a failed fetch fails the callers' Contains and StartsWith checks.
    ''' </summary>
    Private Shared Function Fetch(url As String) As String
        Try
            Using r As HttpWebResponse = WebRequest.Create(url).GetResponse()
                Return CInt(r.StatusCode) & " " & r.ContentType & " " & New StreamReader(r.GetResponseStream()).ReadToEnd()
            End Using
        Catch e As WebException
            Return e.Message
        End Try
    End Function

    ''' <summary>
    ''' Passes only while each window's store file holds between 26 and 50 titles. Page 2 must be
    ''' the last page, and going to page 3 is refused with DocMb06 and the last page number, the
    ''' only message seen.
    ''' </summary>
    <Theory>
    <InlineData("Docs")>
    <InlineData("Books")>
    <InlineData("Sugg")>
    Public Sub Paging_ShowsTheTotalAndFirstPage_ThenNextPreviousLastFirstAndGoTo(w As String)
        Dim main = MainWindow()
        Dim titles = Store(w).Select(Function(r) r(1)).ToArray()
        Using ui As New Ui()
            Dim f = Open(main, w)
            Dim page As Action(Of Integer) = Sub(n)
                                                 Assert.Equal(n.ToString(), C(f, "TxtPageNum").Text)
                                                 ' Page n lists titles (n-1)*25+1 to n*25; with, say,
                                                 ' 30 titles, page 2 lists the last five and TxtCount
                                                 ' reads "5".
                                                 Assert.Equal(titles.Skip((n - 1) * 25).Take(25), Listed(f))
                                                 Assert.Equal(Listed(f).Length.ToString(), C(f, "TxtCount").Text)
                                             End Sub
            Assert.Equal(titles.Length.ToString(), C(f, "TxtAllTitles").Text)
            page(1)
            Click(f, "BtnNextPage") : page(2)
            Click(f, "BtnPageBfr") : page(1)
            Click(f, "BtnLastPage") : page(2)
            Click(f, "BtnFirstPage") : page(1)
            Click(f, "BtnGoToPage", "2") : page(2)
            Click(f, "BtnGoToPage", "3") : page(2)
            Assert.Equal({RM.GetString("DocMb06") & " 2"}, ui.Seen)
        End Using
        main.Close()
    End Sub

    ''' <summary>
    ''' Each row gives one, two and three fields. The closing "calc,su" is refused for its
    ''' two-letter second field, with one message and an emptied list, even though the earlier
    ''' searches filled it.
    ''' </summary>
    <Theory>
    <InlineData("Docs", "calc", "calc,sul", "calc, sul,hep")>
    <InlineData("Books", "notes", "notes,case", "rub,the,ics")>
    <InlineData("Sugg", "notes", "rubrics,notes", "rub,not,sto")>
    Public Sub Search_ListsTheTitlesWithEveryField_AShortFieldGetsTheMessage(w As String, one As String, two As String, three As String)
        Dim main = MainWindow()
        Using ui As New Ui()
            Dim f = Open(main, w)
            For Each s In {one, two, three}
                Click(f, "BtnTitles", s)
                Assert.NotEmpty(Listed(f))
                Assert.Equal(Matching(w, s), Listed(f))
                Assert.Equal(Listed(f).Length.ToString(), C(f, "TxtCount").Text)
            Next
            Click(f, "BtnTitles", "calc,su")
            Assert.StartsWith(Fields, ui.Seen.Single())
            Assert.Empty(Listed(f))
        End Using
        main.Close()
    End Sub

    ''' <summary>
    ''' With status 100 the opening list and each search stop at five titles, each with a DocMb05
    ''' message. Status 110 refuses and disposes the window, and 120 with W_DaysExpired refuses with
    ''' the expiry date.
    ''' </summary>
    <Theory>
    <InlineData("Docs", "ica")>
    <InlineData("Books", "med")>
    <InlineData("Sugg", "med")>
    Public Sub Status_100StopsEachListAtFive_110AndAnExpiredDateRefuse(w As String, search As String)
        Dim main = MainWindow(status:=100)
        Using ui As New Ui()
            Dim f = Open(main, w)
            Assert.Equal(5, Listed(f).Length)
            Click(f, "BtnTitles", search)
            Assert.Equal(Matching(w, search).Take(5), Listed(f))
            Assert.Equal({RM.GetString("DocMb05"), RM.GetString("DocMb05")}, ui.Seen)
            W_Status = 110
            Click(f, "BtnTitles", "calc")
            Assert.StartsWith("Δεν έχετε άδεια πρόσβασης στη βιβλιογραφία.", ui.Seen.Last())
            Assert.True(f.IsDisposed)
            ' W_ExpDate is given year first; the message checked below shows it day first.
            W_Status = 120 : W_DaysExpired = True : W_ExpDate = "2026/01/31"
            f = Open(main, w)
            ' The suggestions window is checked on reading a document, the other two on a search;
            ' either way the refusal must close it.
            Click(f, If(w = "Sugg", "BtnRdDoc", "BtnTitles"), "calc")
            Assert.StartsWith("Η πρόσβαση στη Βιβλιογραφία έληξε την 31/01/2026", ui.Seen.Last())
            Assert.True(f.IsDisposed)
            ' The four messages are the two DocMb05, the refusal and the expiry notice.
            Assert.Equal(4, ui.Seen.Count)
        End Using
        main.Close()
    End Sub

    ''' <summary>
    ''' The two hosts differ, but WebStub routes by path alone, so both reach its LoadPDF3.html and
    ''' /pdf/ answers.
    ''' </summary>
    <Theory>
    <InlineData("Docs", "http://www.docs-host.example")>
    <InlineData("Books", "http://www.homeo-library.example")>
    Public Sub AutoRead_CopiesThePdf_OpensItsPageInTheBrowser(w As String, host As String)
        Dim main = MainWindow()
        Dim title As String = Store(w)(1)(1)
        Using ui As New Ui()
            Dim f = Open(main, w)
            ' "zzzz" empties the list, so the first AutoRead gets the find-first message.
            ' BtnFirstPage refills the list with nothing selected, so the second AutoRead gets the
            ' choose-a-title message.
            Click(f, "BtnTitles", "zzzz")
            Click(f, "BtnAutoRead")
            Click(f, "BtnFirstPage")
            Click(f, "BtnAutoRead")
            Assert.Equal({"Βρείτε πρώτα τα έγγραφα που σας ενδιαφέρουν", "Επιλέξτε έναν τίτλο και μετά πατήστε το κουμπί ανάγνωσης"}, ui.Seen)
            ' The first page lists the store rows in order, so index 1 is the title Store(w)(1)(1)
            ' read above.
            DirectCast(C(f, "LstTitles"), ListBox).SelectedIndex = 1
            Assert.Equal(title, C(f, "TxtBxTitle").Text)
            ' Mono here: Process.Start(url) throws, so the job stops before its 30-second wait and DelPDF.
            Dim err = Record.Exception(Sub() Click(f, "BtnAutoRead"))
            Assert.IsType(Of Win32Exception)(err)
            ' The page WebStub builds for the title embeds /pdf/ plus the escaped file name. The
            ' 200 PDF fetch below shows that the copy reached its served folder and, with the job
            ' stopped early, was not deleted.
            Assert.Contains("<embed src=""/pdf/" & Uri.EscapeDataString(title & ".pdf") & """", Fetch(host & "/LoadPDF3.html?F=" & Uri.EscapeDataString(title)))
            Assert.StartsWith("200 application/pdf %PDF", Fetch(host & "/pdf/" & Uri.EscapeDataString(title & ".pdf")))
            f.Close()
        End Using
        main.Close()
    End Sub

    <Theory>
    <InlineData("Docs")>
    <InlineData("Books")>
    Public Sub AutoRead_ItsWaitTakesNoSecondRead_ClosingTheWindowEndsItAndTheDeleteIsStillSent(w As String)
        Dim main = MainWindow()
        Dim site As String = W_WebSite
        Dim f = Open(main, w)
        DirectCast(C(f, "LstTitles"), ListBox).SelectedIndex = 1
        W_WebSite = site & "/none" ' the copy fails, so its 5-second wait runs whole
        Dim took As TimeSpan
        Try
            ' Forms timers tick only while messages are pumped, so "during" running inside the
            ' first click shows that the wait keeps the window responsive. Valve fires only if
            ' that click is still running after nine seconds, and any run that long fails the time
            ' check at the end.
            Using ui As New Ui(), during As New Timer With {.Interval = 1000}, valve As New Timer With {.Interval = 9000}
                AddHandler during.Tick, Sub()
                                            during.Stop()
                                            ' This second click comes while the first is still
                                            ' waiting and must start no second read; closing the
                                            ' form is what must end the wait.
                                            Click(f, "BtnAutoRead")
                                            f.Close()
                                        End Sub
                AddHandler valve.Tick, Sub() f.GetType().GetField("Time_1000", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, 1000)
                during.Start()
                valve.Start()
                Dim started As Date = Now
                Click(f, "BtnAutoRead")
                took = Now - started
                Assert.Equal(2, ui.Seen.Count) ' the copy's and the delete's
                Assert.All(ui.Seen, Sub(m) Assert.Contains("404", m))
            End Using
        Finally
            ' The shared global is restored in Finally because other tests read it; the assembly
            ' turns off test parallelization, so no other test runs meanwhile.
            W_WebSite = site
        End Try
        Assert.True(f.IsDisposed)
        ' Closing at about one second must cut the 5-second wait short, so the click has to return
        ' in under 4 seconds.
        Assert.True(took.TotalSeconds < 4, took.ToString())
        main.Close()
    End Sub

    ''' <summary>
    ''' With W_WebSite pointing at a path the server doesn't know, opening the suggestions window
    ''' shows two messages naming 404. Nothing from the error answers is taken as titles, so the
    ''' list and the total stay empty.
    ''' </summary>
    <Fact>
    Public Sub ServerError_IsShownAndNothingIsReadFromIt()
        Dim main = MainWindow()
        Dim site As String = W_WebSite
        W_WebSite = site & "/none"
        Try
            Using ui As New Ui()
                Dim f = Open(main, "Sugg")
                Assert.Equal(2, ui.Seen.Count)
                Assert.All(ui.Seen, Sub(m) Assert.Contains("404", m))
                Assert.Empty(Listed(f))
                Assert.Equal("", C(f, "TxtAllTitles").Text)
            End Using
        Finally
            W_WebSite = site
        End Try
        main.Close()
    End Sub

    ''' <summary>
    ''' A click on the picture must flip RtxtBxPromot's visibility, and the mouse entering must
    ''' always show it. Control's protected OnMouseClick and OnMouseEnter are invoked through
    ''' reflection to raise the same events a real mouse would, so the form's handlers run without a
    ''' pointer.
    ''' </summary>
    <Fact>
    Public Sub MateriaMedicaPicture_ShowsAndHidesThePromotionalText()
        Dim main = MainWindow()
        Dim f = DirectCast(Open(main, "Docs"), FrmPdfDocsLite)
        Dim raise = Sub(name As String, e As EventArgs) GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBoxMatMed, {e})
        Assert.StartsWith("  Η ORGANON MATERIA MEDICA", f.RtxtBxPromot.Text)
        Dim shown As Boolean = f.RtxtBxPromot.Visible
        raise("OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.NotEqual(shown, f.RtxtBxPromot.Visible)
        raise("OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(shown, f.RtxtBxPromot.Visible)
        f.RtxtBxPromot.Visible = False
        raise("OnMouseEnter", EventArgs.Empty)
        Assert.True(f.RtxtBxPromot.Visible)
        main.Close()
    End Sub

    ''' <summary>
    ''' Reading with nothing selected, before and after an empty search, must give DocMb04 both
    ''' times.
    ''' </summary>
    <Fact>
    Public Sub Suggestion_ShowsTheChosenText_ItsLinkGoesToTheBrowser()
        Dim main = MainWindow()
        Using ui As New Ui()
            Dim f = DirectCast(Open(main, "Sugg"), FrmISuggestions)
            f.BtnRdDoc.PerformClick()
            Click(f, "BtnTitles", "zzzz")
            f.BtnRdDoc.PerformClick()
            Assert.Equal({RM.GetString("DocMb04"), RM.GetString("DocMb04")}, ui.Seen)
            f.BtnFirstPage.PerformClick()
            f.LstTitles.SelectedIndex = 2
            Dim row = Store("Sugg")(2)
            Assert.Equal(row(1), f.TxtBxTitle.Text)
            f.BtnRdDoc.PerformClick()
            ' ReadDocs turns "\n" into CrLf, and both sides are brought to bare line feeds so
            ' either line-break form compares equal.
            Assert.Equal(row(2).Replace("\n", vbLf), f.RTxtDoc.Text.Replace(vbCrLf, vbLf))
            ' The last line of the suggestion text serves as the link.
            Dim link As String = row(2).Split({"\n"}, StringSplitOptions.None).Last()
            ' Mono here: Process.Start(url) throws.
            Dim err = Record.Exception(Sub() GetType(RichTextBox).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.RTxtDoc, {New LinkClickedEventArgs(link)}))
            ' Invoke wraps what the handler throws in a TargetInvocationException, hence the check
            ' on InnerException.
            Assert.IsType(Of Win32Exception)(err.InnerException)
        End Using
        main.Close()
    End Sub

    ''' <summary>
    ''' CreateBooksCount is given a total, and the last page must be its ceiling over 25: 25 gives
    ''' 1, 50 gives 2, 51 gives 3 and 60 gives 3. Going one page past it is refused naming that last
    ''' page, one message per total, four in all.
    ''' </summary>
    <Theory>
    <InlineData("Docs")>
    <InlineData("Books")>
    <InlineData("Sugg")>
    Public Sub PagingRules_MaxPageIsTheCeiling_NextStopsAtTheLastPage_OffsetsArePagesOf25(w As String)
        Dim main = MainWindow()
        Using ui As New Ui()
            Dim f = Open(main, w)
            Dim offset = Function() CInt(f.GetType().GetField("CntFrom", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
            For Each k In {(25, 1), (50, 2), (51, 3), (60, 3)}
                f.GetType().GetMethod("CreateBooksCount", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {k.Item1.ToString()})
                Click(f, "BtnGoToPage", (k.Item2 + 1).ToString())
                Assert.Equal(RM.GetString("DocMb06") & " " & k.Item2, ui.Seen.Last())
                Click(f, "BtnLastPage")
                ' On the last page the private CntFrom offset is (page-1)*25, for example 50 for
                ' page 3 of 51 titles, and Next leaves both unchanged.
                Assert.Equal((k.Item2.ToString(), (k.Item2 - 1) * 25), (C(f, "TxtPageNum").Text, offset()))
                Click(f, "BtnNextPage")
                Assert.Equal((k.Item2.ToString(), (k.Item2 - 1) * 25), (C(f, "TxtPageNum").Text, offset()))
                Click(f, "BtnGoToPage", "1")
                ' Previous on page 1 stays there at offset 0. Next from page 1 moves to page 2,
                ' offset 25, unless the total fits one page.
                Click(f, "BtnPageBfr")
                Assert.Equal(("1", 0), (C(f, "TxtPageNum").Text, offset()))
                Click(f, "BtnNextPage")
                Assert.Equal(If(k.Item2 > 1, ("2", 25), ("1", 0)), (C(f, "TxtPageNum").Text, offset()))
            Next
            Assert.Equal(4, ui.Seen.Count)
        End Using
        main.Close()
    End Sub

    ''' <summary>
    ''' Each search here starts with a two-letter field, which is refused with only the Fields
    ''' message and an empty list.
    ''' </summary>
    <Theory>
    <InlineData("Docs", "ca,sul")>
    <InlineData("Books", "of,the")>
    <InlineData("Sugg", "ex,rubrics")>
    Public Sub SearchRules_EveryFieldIsChecked_NoMatchListsNone(w As String, shortFirst As String)
        Dim main = MainWindow()
        Using ui As New Ui()
            Dim f = Open(main, w)
            Click(f, "BtnTitles", shortFirst)
            Assert.Empty(Listed(f))
            Assert.StartsWith(Fields, ui.Seen.Single())
            ' Every field must match: with "zzzz" no title matches, so the count reads "0" and,
            ' unlike a refused field, no new message is shown.
            Click(f, "BtnTitles", "calc,zzzz")
            Assert.Empty(Listed(f))
            Assert.Equal("0", C(f, "TxtCount").Text)
            Assert.Single(ui.Seen)
        End Using
        main.Close()
    End Sub
End Class
