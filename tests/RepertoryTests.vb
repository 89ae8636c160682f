Imports System.Linq
Imports System.Reflection
Imports OrganonAnalysis_Lite_jalrolia.Global

''' <summary>The repertory analysis (FrmLiteRepertory), its remedy bibliography (FrmRmdyDoc, read from the document stand-in) and the lexicon (FrmLexico), opened from the main window's menu.</summary>
Public Class RepertoryTests


    ''' <summary>The main window behind the licence check and the repertory from its menu.</summary>
    Private Shared Function Repertory(ByRef main As OrgAnaLite_Menu, Optional lang As Integer = 1) As FrmLiteRepertory
        W_ORGANISNOS = 0 : W_RMDY_DOCS = 0 : W_Rmdy = ""
        main = MainWindow(lang:=lang)
        ' The main window comes back through ByRef so the caller can close it. The repertory is
        ' found as the last open FrmLiteRepertory, so the menu click must open it before the call
        ' returns.
        main.MenuItem_11.PerformClick()
        Return Opened(Of FrmLiteRepertory)()
    End Function

    ''' <summary>Raises a control's protected event method, as the user's click or key does.</summary>
    Private Shared Sub Raise(c As Control, name As String, e As EventArgs)
        ' The method is matched by its exact parameter type, e.GetType(). A KeyEventArgs therefore
        ' reaches OnKeyUp(KeyEventArgs) and a DataGridViewCellEventArgs reaches OnCellClick. A
        ' wrong name or type makes GetMethod return Nothing, and Invoke then throws.
        c.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Shared Function Sorted(sql As String) As String()
        ' Ordinal order makes the query's first column comparable with the list boxes, which the
        ' tests expect in this same order.
        Return Query(StdDirSqlite, sql).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()
    End Function

    Private Shared Sub AddSymptoms(f As FrmLiteRepertory, ParamArray rubrics As String())
        ' The add button is pressed once for each rubric, as a user would. A refused rubric can
        ' therefore raise its message once per attempt.
        For Each r In rubrics
            f.AllSymptms.SelectedItem = r
            f.BtnAddSym.PerformClick()
        Next
    End Sub

    Private Shared Sub RemoveSymptom(f As FrmLiteRepertory, index As Integer)
        ' The index is zero-based, while the list shows one-based "n:rubric" entries.
        f.LstSymptom2Patient.SelectedIndex = index
        f.BtnRmvSym.PerformClick()
    End Sub

    ''' <summary>The grid's rows: name|grade under each given symptom column|total|coverage.</summary>
    Private Shared Function Grid(f As FrmLiteRepertory, ParamArray cols As Integer()) As String()
        ' Each row becomes Holography, then Symp_<c> for each given c, then rate and cover, joined
        ' by "|". Convert.ToString turns an empty cell into "". For columns 1, 2, 3,
        ' "Bell.|3|2||5|2" means grades 3 and 2, nothing under the third, total 5 and coverage 2.
        Return f.DGV1.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", {"Holography"}.Concat(cols.Select(Function(c) "Symp_" & c)).Concat({"rate", "cover"}).Select(Function(n) Convert.ToString(r.Cells(n).Value)))).ToArray()
    End Function

    Private Shared Function Row(f As FrmLiteRepertory, remedy As String) As Integer
        ' First throws when no row holds the remedy, so the test fails here rather than on a wrong
        ' row.
        Return f.DGV1.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Holography").Value) = remedy).Index
    End Function

    Private Shared Sub CellEvent(f As FrmLiteRepertory, name As String, remedy As String)
        Raise(f.DGV1, name, New DataGridViewCellEventArgs(0, Row(f, remedy)))
    End Sub

    Private Shared Function Biblio(f As FrmLiteRepertory, Optional remedy As String = Nothing) As FrmRmdyDoc
        ' The bibliography takes its remedy from the repertory. The optional remedy then
        ' overwrites that text.
        f.BtnBiblio.PerformClick()
        Dim d = Opened(Of FrmRmdyDoc)()
        If remedy IsNot Nothing Then d.TxtRmdy.Text = remedy
        Return d
    End Function

    Private Shared Sub Filter(d As FrmRmdyDoc, begins As Boolean)
        ' Setting one radio button clears the other. The select button then reruns the search in
        ' the chosen mode.
        If begins Then d.RBtnBgn.Checked = True Else d.RBtnInto.Checked = True
        d.BtnSelect.PerformClick()
    End Sub

    Private Shared Function Doc(title As String, writer As String) As String
        ' The expected document is read from MatMedica.txt, four folders above the start path.
        ' Each line is split on "|": field 1 is the title, field 2 the writer and field 3 the
        ' text. The two-character "\n" is turned into CRLF.
        Return IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "..", "..", "..", "..", "stubs", "WebStub", "store", "MatMedica.txt")) _
            .Select(Function(l) l.Split("|"c)).First(Function(r) r.Length > 3 AndAlso r(1) = title AndAlso r(2) = writer)(3).Replace("\n", vbCrLf)
    End Function

    <Fact>
    Public Sub Repertory_RubricsListedInGreekOrEnglish_TheCheckBoxesSwitchAndReload()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Repertory(main)
        Dim greek = Sorted("SELECT DISTINCT Name_Gr FROM Dis_Remedy")
        Dim english = Sorted("SELECT DISTINCT Name_En FROM Dis_Remedy")
        Assert.True(greek.Length >= 10)
        Assert.Equal(greek, Items(f.AllSymptms))
        AddSymptoms(f, "Πυρετός")
        ' Ticking English unticks Greek and reloads the rubrics in English. The rubric already
        ' chosen is translated too, and W_LstSymptms mirrors the patient list.
        Raise(f.ChkBxEng, "OnClick", EventArgs.Empty)
        Assert.Equal((False, True), (f.ChkBxGrk.Checked, f.ChkBxEng.Checked))
        Assert.Equal(english, Items(f.AllSymptms))
        Assert.Equal({"1:Fever"}, Items(f.LstSymptom2Patient))
        Assert.Equal(Items(f.LstSymptom2Patient), Items(W_LstSymptms))
        f.BtnAnalysi.PerformClick()
        ' The grid must hold exactly the remedies stored for Fever. Those are taken as the Remedy
        ' column from its third character on.
        Assert.Equal(Sorted("SELECT substr(Remedy, 3) FROM Dis_Remedy WHERE Name_En = 'Fever'"), Grid(f).Select(Function(r) r.Split("|"c)(0)).OrderBy(Function(n) n, StringComparer.Ordinal))
        Raise(f.ChkBxEng, "OnClick", EventArgs.Empty)
        Assert.Equal(greek, Items(f.AllSymptms))
        main.Close()
        ' A window opened with lang 2 starts in English, and ticking Greek switches back.
        f = Repertory(main, 2)
        Assert.Equal(english, Items(f.AllSymptms))
        Raise(f.ChkBxGrk, "OnClick", EventArgs.Empty)
        Assert.Equal(greek, Items(f.AllSymptms))
        main.Close()
    End Sub

    <Fact>
    Public Sub Repertory_AddSymptoms_NothingSelectedOrAContainedRubricRefused_RemoveOneRenumbers()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Repertory(main)
        Using ui As New Ui()
            ' With nothing selected, the add button shows OrgMb01 and adds nothing.
            f.AllSymptms.ClearSelected()
            f.BtnAddSym.PerformClick()
            Assert.Equal({RM.GetString("OrgMb01")}, ui.Seen)
            ' "Πονοκέφαλος" is refused silently, because the already chosen "Πονοκέφαλος, πρωινός"
            ' contains it. Seen therefore still holds only the first message.
            AddSymptoms(f, "Πονοκέφαλος, πρωινός", "Πονοκέφαλος", "Πυρετός", "Ναυτία")
            Assert.Single(ui.Seen)
        End Using
        Assert.Equal({"1:Πονοκέφαλος, πρωινός", "2:Πυρετός", "3:Ναυτία"}, Items(f.LstSymptom2Patient))
        ' Removing the second entry renumbers the rest from 1. W_LstSymptms and the count box
        ' follow the change.
        RemoveSymptom(f, 1)
        Assert.Equal({"1:Πονοκέφαλος, πρωινός", "2:Ναυτία"}, Items(f.LstSymptom2Patient))
        Assert.Equal(Items(f.LstSymptom2Patient), Items(W_LstSymptms))
        Assert.Equal("2", f.TxtCntSym.Text)
        main.Close()
    End Sub

    <Fact>
    Public Sub Repertory_AnalysisFillsOneRowPerRemedy_GradesUnderEachSymptom_TotalAndCoverage_SortedByTotal()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Repertory(main)
        Using ui As New Ui()
            ' Running the analysis with no symptoms shows OrgMb11 instead of filling the grid.
            f.BtnAnalysi.PerformClick()
            Assert.Equal({RM.GetString("OrgMb11")}, ui.Seen)
        End Using
        AddSymptoms(f, "Πυρετός", "Βήχας, ξηρός", "Δίψα, μεγάλη")
        f.BtnAnalysi.PerformClick()
        Dim rows = Grid(f, 1, 2, 3)
        Dim total = Function(r As String) CInt(r.Split("|"c)(4))
        ' Rows must already come sorted by total, highest first.
        Assert.Equal(rows.Select(total).OrderByDescending(Function(t) t), rows.Select(total))
        ' Rows with equal totals may come in any order, so the expected rows are compared after
        ' sorting by total and then by text. For example, Bry. graded 2, 3 and 3 totals 8 with
        ' coverage 3.
        Assert.Equal({"Bry.|2|3|3|8|3", "Bell.|3|2||5|2", "Phos.|1|2|2|5|3", "Ars.|2||2|4|2", "Puls.|1|||1|1", "Rhus-t.||1||1|1", "Sulph.|||1|1|1"},
                     rows.OrderByDescending(total).ThenBy(Function(r) r, StringComparer.Ordinal))
        main.Close()
    End Sub

    <Fact>
    Public Sub Repertory_MarkedRemediesArePrescribedOnce_RemoveOne_ClickingARowSetsTheRemedy()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Repertory(main)
        AddSymptoms(f, "Πυρετός", "Ναυτία")
        f.BtnAnalysi.PerformClick()
        ' A double-click marks Ars., and a click followed by the Add key marks Puls. Bell.
        ' double-clicked twice and Phos. given Add then Subtract end unmarked, since only Ars. and
        ' Puls. are prescribed.
        CellEvent(f, "OnCellDoubleClick", "Ars.")
        CellEvent(f, "OnCellClick", "Puls.")
        Raise(f.DGV1, "OnKeyUp", New KeyEventArgs(Keys.Add))
        CellEvent(f, "OnCellDoubleClick", "Bell.")
        CellEvent(f, "OnCellDoubleClick", "Bell.")
        CellEvent(f, "OnCellClick", "Phos.")
        Raise(f.DGV1, "OnKeyUp", New KeyEventArgs(Keys.Add))
        Raise(f.DGV1, "OnKeyUp", New KeyEventArgs(Keys.Subtract))
        ' The second press adds nothing new, so each marked remedy appears once, in grid order.
        f.BtnAddDrug.PerformClick()
        f.BtnAddDrug.PerformClick()
        Dim marked = Grid(f).Select(Function(r) r.Split("|"c)(0)).Where(Function(n) {"Ars.", "Puls."}.Contains(n)).ToArray()
        Assert.Equal(marked, Items(f.LstMedicin2Patient))
        Assert.Equal(marked, Items(W_LstPrescription))
        Assert.Equal("2", f.TxtCntMed.Text)
        ' Selecting a prescribed remedy sets W_Rmdy.
        f.LstMedicin2Patient.SelectedItem = "Ars."
        Assert.Equal("Ars.", W_Rmdy)
        f.BtnRmvMed.PerformClick()
        Assert.Equal({"Puls."}, Items(f.LstMedicin2Patient))
        Assert.Equal({"Puls."}, Items(W_LstPrescription))
        Assert.Equal("1", f.TxtCntMed.Text)
        ' A single click on a grid row sets both W_Rmdy and TxtRmdy.
        CellEvent(f, "OnCellClick", "Bell.")
        Assert.Equal(("Bell.", "Bell."), (W_Rmdy, f.TxtRmdy.Text))
        main.Close()
    End Sub

    <Fact>
    Public Sub Biblio_TheGridsRemedyFindsItsDocuments_ExamplewritersTitlesListed_AnotherWriterChosen_TheDocumentRead()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Repertory(main)
        AddSymptoms(f, "Πυρετός")
        f.BtnAnalysi.PerformClick()
        ' The clicked row's remedy is the one the bibliography opens with.
        CellEvent(f, "OnCellClick", "Bell.")
        Using ui As New Ui()
            Dim d = Biblio(f)
            ' The bibliography opens as an MDI child of the main window.
            Assert.Same(main, d.MdiParent)
            Assert.Equal("Bell.", d.TxtRmdy.Text)
            ' The default begins mode lists only the first writer's title.
            d.BtnFindDocs.PerformClick()
            Assert.Equal({"BELL. BELLADONNA"}, Items(d.LstTitles))
            Assert.Equal({"EXAMPLEWRITER"}, Items(d.LstWrters))
            d.BtnRdDoc.PerformClick()
            ' RichTextBox gives LF line ends. LF is turned into CRLF and any doubled CR is
            ' removed, so the text compares with the CRLF form.
            Assert.Equal(Doc("BELL. BELLADONNA", "EXAMPLEWRITER"), d.RTxtDoc.Text.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
            ' Contains mode lists every writer who has a matching title.
            Filter(d, False)
            Assert.Equal({"EXAMPLEWRITER", "SECONDWRITER"}, Items(d.LstWrters))
            d.LstWrters.SelectedItem = "SECONDWRITER"
            Assert.Equal({"BELL. BELLADONNA"}, Items(d.LstTitles))
            d.BtnRdDoc.PerformClick()
            Assert.Equal(Doc("BELL. BELLADONNA", "SECONDWRITER"), d.RTxtDoc.Text.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
            ' A lower-case "lyc" finds the "LYC." title, so the search here does not depend on
            ' case.
            d.TxtRmdy.Text = "lyc"
            d.BtnFindDocs.PerformClick()
            Filter(d, False)
            d.LstWrters.SelectedItem = "SMITH & PARTNER"
            d.BtnRdDoc.PerformClick()
            Assert.Equal(Doc("LYC. LYCOPODIUM", "SMITH & PARTNER"), d.RTxtDoc.Text.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
            ' The whole run, including the remedy change, raises no message.
            Assert.Empty(ui.Seen)
        End Using
        main.Close()
    End Sub

    <Fact>
    Public Sub Biblio_AShortNameAndNothingChosenAreRefused()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Repertory(main)
        Using ui As New Ui()
            Dim d = Biblio(f, "Be")
            ' Reading before any search shows RmDoc03. Searching with the two-letter "Be" shows
            ' RmDoc01 and then RmDoc02.
            d.BtnRdDoc.PerformClick()
            d.BtnFindDocs.PerformClick()
            Assert.Equal({RM.GetString("RmDoc03"), RM.GetString("RmDoc01"), RM.GetString("RmDoc02")}, ui.Seen)
            d.TxtRmdy.Text = "Sulph."
            d.BtnFindDocs.PerformClick()
            Filter(d, False)
            ' After a good search, reading with no title chosen shows RmDoc03 again. Reading once
            ' the first title is chosen shows RmDoc04, and the document box stays empty.
            d.BtnRdDoc.PerformClick()
            d.LstTitles.SelectedIndex = 0
            d.BtnRdDoc.PerformClick()
            Assert.Equal({RM.GetString("RmDoc03"), RM.GetString("RmDoc04")}, ui.Seen.Skip(3))
            Assert.Equal("", d.RTxtDoc.Text)
        End Using
        main.Close()
    End Sub

    <Fact>
    Public Sub Biblio_Status110AndAnExpiredDateRefuse()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Repertory(main)
        Using ui As New Ui()
            ' With status 110, the find button shows one refusal and the window disposes itself.
            W_Status = 110
            Dim d = Biblio(f, "Bell.")
            d.BtnFindDocs.PerformClick()
            Assert.StartsWith("Δεν έχετε άδεια πρόσβασης στη βιβλιογραφία.", ui.Seen.Single())
            Assert.True(d.IsDisposed)
            ' With status 120 but W_DaysExpired set, reading is refused with the expiry date in
            ' day/month/year order, and the window is disposed again.
            W_Status = 120 : W_DaysExpired = True : W_ExpDate = "2026/01/31"
            d = Biblio(f, "Bell.")
            d.BtnRdDoc.PerformClick()
            Assert.StartsWith("Η πρόσβαση στη Βιβλιογραφία έληξε την 31/01/2026", ui.Seen.Last())
            Assert.True(d.IsDisposed)
            Assert.Equal(2, ui.Seen.Count)
        End Using
        main.Close()
    End Sub

    <Fact>
    Public Sub Lexicon_AllWords_BeginningWith_Containing_InGreekOrEnglish_SelectingShowsTheTranslation_EmptyTextRefused()
        W_LEXICO = 0
        Dim main = MainWindow()
        main.MenuItem_18Lex.PerformClick()
        Dim f = Opened(Of FrmLexico)()
        ' Each call sets the mode, types the text, presses select and returns the listed words.
        Dim words = Function(way As RadioButton, text As String)
                        way.Checked = True
                        f.TxtSelect.Text = text
                        f.BtnSelect.PerformClick()
                        Return Items(f.LstLexis)
                    End Function
        Using ui As New Ui()
            ' All-words mode ignores the text and lists every Greek word, and the count box shows
            ' how many.
            Assert.Equal(Sorted("SELECT Grk FROM FindGrk"), words(f.RBtnAll, ""))
            Assert.Equal(f.LstLexis.Items.Count.ToString(), f.TxtMedCnt.Text)
            Assert.Equal({"πονοκέφαλος", "πονόλαιμος"}, words(f.RBtnBgn, "πον"))
            Assert.Equal({"ανησυχία", "αϋπνία", "ναυτία"}, words(f.RBtnInto, "ία"))
            ' Items are TblLexico objects, so the item is chosen by its Greek name. Selecting it
            ' shows the English word.
            f.LstLexis.SelectedItem = f.LstLexis.Items.Cast(Of TblLexico).First(Function(w) w.Name_Gr = "ναυτία")
            Assert.Equal("nausea", f.TxtLexis.Text)
            ' In English mode, the lists show English words and selecting one shows its Greek
            ' translation.
            Raise(f.ChkBxEng, "OnClick", EventArgs.Empty)
            Assert.False(f.ChkBxGrk.Checked)
            Assert.Equal(Sorted("SELECT Eng FROM FindGrk"), words(f.RBtnAll, ""))
            Assert.Equal({"head", "headache", "heat"}, words(f.RBtnBgn, "he"))
            Assert.Equal({"sore throat", "thirst", "throat"}, words(f.RBtnInto, "th"))
            f.LstLexis.SelectedIndex = 1
            Assert.Equal("δίψα", f.TxtLexis.Text)
            Assert.Empty(ui.Seen)
            ' Empty text is refused only in begins and contains modes, with Lex01 and Lex02
            ' respectively.
            words(f.RBtnBgn, "")
            words(f.RBtnInto, "")
            Assert.Equal({RM.GetString("Lex01"), RM.GetString("Lex02")}, ui.Seen)
        End Using
        main.Close()
    End Sub

    <Fact>
    Public Sub FillTable_OneRowPerRemedy_TotalsAndCoverageOverEveryColumn_ANumberPast30GradesNothing()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Repertory(main, 2)
        ' FillTable puts each remedy's grade for the rubric under Symp_<column>. It returns 1 for
        ' column 30 and 0 for column 31, which grades nothing.
        f.FillTable("Fever", 1)
        Assert.Equal(1, f.FillTable("Nausea", 30))
        Assert.Equal(0, f.FillTable("Anxiety", 31))
        Dim filled = Grid(f, 1, 30)
        ' Every remedy has a row even with no grade: Calc. and Lyc. show total 0 and coverage 0.
        ' Ars. sums 2+2 to 4 over 2 columns.
        Assert.Equal({"Bell.|3||3|1", "Bry.|2||2|1", "Ars.|2|2|4|2", "Puls.|1|2|3|2", "Phos.|1|1|2|2", "Nux-v.||3|3|1", "Calc.|||0|0", "Lyc.|||0|0"}, filled)
        ' A grade is written by hand under Symp_17. FillTable with "N/A" and with Nothing fills no
        ' grades, yet totals are recomputed over every column, so Bell. becomes 3+2=5 with
        ' coverage 2 and the other rows stay as they were.
        f.DGV1.Rows(0).Cells("Symp_17").Value = 2
        f.FillTable("N/A", 2)
        f.FillTable(Nothing, 2)
        Assert.Equal("Bell.|3|2||5|2", Grid(f, 1, 17, 30)(0))
        Assert.Equal(filled.Skip(1), Grid(f, 1, 30).Skip(1))
        main.Close()
    End Sub

    <Fact>
    Public Sub SymptomRules_ARepeatOrContainedRubricRefused_AContainingOneAccepted_RemovalRenumbersBothLists_ChangesClearTheGrid()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Repertory(main, 2)
        Using ui As New Ui()
            ' Repeats of Headache and Fever are refused. "Headache, morning" is accepted although
            ' it contains an already chosen rubric.
            AddSymptoms(f, "Headache", "Headache, morning", "Headache", "Fever", "Fever", "Nausea")
            Assert.Equal({"1:Headache", "2:Headache, morning", "3:Fever", "4:Nausea"}, Items(f.LstSymptom2Patient))
            AddSymptoms(f, "Headache")
            Assert.Equal(4, f.LstSymptom2Patient.Items.Count)
            f.BtnAnalysi.PerformClick()
            Assert.NotEqual(0, f.DGV1.Rows.Count)
            CellEvent(f, "OnCellClick", CStr(f.DGV1.Rows(f.DGV1.Rows.Count - 1).Cells("Holography").Value))
            ' Removing a symptom clears the analysis grid.
            RemoveSymptom(f, 0)
            Assert.Equal(0, f.DGV1.Rows.Count)
            ' The Add and Down keys on an empty grid must not throw.
            Raise(f.DGV1, "OnKeyUp", New KeyEventArgs(Keys.Add))
            Raise(f.DGV1, "OnKeyUp", New KeyEventArgs(Keys.Down))
            ' Removing the third entry renumbers both lists, down to the aa numbers 1 and 2 kept
            ' in W_LstSymptms.
            RemoveSymptom(f, 2)
            Assert.Equal({"1:Headache, morning", "2:Fever"}, Items(f.LstSymptom2Patient))
            Assert.Equal(Items(f.LstSymptom2Patient), Items(W_LstSymptms))
            Assert.Equal({1, 2}, W_LstSymptms.Items.Cast(Of aaText).Select(Function(s) s.aa))
            ' The remove buttons with nothing selected show OrgMb04 for symptoms and OrgMb04_a for
            ' remedies.
            f.LstSymptom2Patient.ClearSelected()
            f.BtnRmvSym.PerformClick()
            f.BtnRmvMed.PerformClick()
            Assert.Equal({RM.GetString("OrgMb04"), RM.GetString("OrgMb04_a")}, ui.Seen)
            f.BtnAnalysi.PerformClick()
            ' Adding a symptom after an analysis clears the grid, and the new symptom takes the
            ' next number, 3.
            AddSymptoms(f, "Nausea")
            Assert.Equal(0, f.DGV1.Rows.Count)
            Assert.Equal("3:Nausea", Items(W_LstSymptms).Last())
        End Using
        main.Close()
    End Sub

    <Fact>
    Public Sub BiblioFilters_ContainsOrBeginsOverAllWriters_TheBeginsModeChoosesAWritersTitlesFromThoseBeginning_NoDocumentsSaid()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Repertory(main)
        Using ui As New Ui()
            Dim d = Biblio(f, "phos")
            ' Begins mode with "phos" finds only the title starting with it.
            d.BtnFindDocs.PerformClick()
            Assert.Equal({"PHOS. PHOSPHORUS"}, Items(d.LstTitles))
            Filter(d, False)
            ' Contains mode also finds the CALC-P. title and lists both writers.
            Assert.Equal({"CALC-P. CALCAREA PHOSPHORICA", "PHOS. PHOSPHORUS"}, Items(d.LstTitles))
            Assert.Equal({"EXAMPLEWRITER", "SECONDWRITER"}, Items(d.LstWrters))
            Assert.Equal("2", d.TxtCount.Text)
            ' Begins mode keeps only the writers who have a title beginning with the text.
            Filter(d, True)
            Assert.Equal({"PHOS. PHOSPHORUS"}, Items(d.LstTitles))
            Assert.Equal({"EXAMPLEWRITER"}, Items(d.LstWrters))
            d.TxtRmdy.Text = "calc"
            Filter(d, True)
            Assert.Equal({"CALC-P. CALCAREA PHOSPHORICA"}, Items(d.LstTitles))
            d.TxtRmdy.Text = "phos"
            Filter(d, False)
            ' The radio buttons are changed without pressing select. Choosing a writer then lists
            ' that writer's titles under the current mode: none beginning with "phos" for
            ' SECONDWRITER, but its contains match in contains mode.
            d.RBtnBgn.Checked = True
            d.LstWrters.SelectedItem = "SECONDWRITER"
            Assert.Empty(Items(d.LstTitles))
            d.RBtnInto.Checked = True
            d.LstWrters.SelectedItem = "EXAMPLEWRITER"
            Assert.Equal({"PHOS. PHOSPHORUS"}, Items(d.LstTitles))
            d.LstWrters.SelectedItem = "SECONDWRITER"
            Assert.Equal({"CALC-P. CALCAREA PHOSPHORICA"}, Items(d.LstTitles))
            Assert.Empty(ui.Seen)
            ' A text that matches nothing shows RmDoc01 once. Contains mode then lists nothing and
            ' shows no message.
            d.TxtRmdy.Text = "zzzz"
            d.BtnFindDocs.PerformClick()
            Assert.Equal({RM.GetString("RmDoc01")}, ui.Seen)
            Filter(d, False)
            Assert.Empty(Items(d.LstTitles))
        End Using
        main.Close()
    End Sub
End Class
