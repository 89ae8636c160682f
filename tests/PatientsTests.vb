Imports System.Linq
Imports System.Reflection
Imports OrganonAnalysis_Lite_jalrolia.Global

''' <summary>Patients (FrmPersons), their visits (FrmVisits) and the notes editor, opened from the main window's menu.</summary>
Public Class PatientsTests

    ''' <summary>
    ''' The text comes from RM for the current UI culture, since no culture is passed.
    ''' </summary>
    Private Shared Function Msg(key As String) As String
        Return RM.GetString(key)
    End Function

    ''' <summary>The main window behind the licence check, over an empty Person.db3, and the patients' window from its menu.</summary>
    Private Shared Function Persons(ByRef main As OrgAnaLite_Menu) As FrmPersons
        ' The shared patient globals are reset and both tables are emptied, so ids in each test
        ' start from 1.
        W_PersonId = 0 : W_PERSONS = 0 : W_VISITS = 0 : W_LName = "" : W_FName = ""
        UseDatabases()
        Query(SqlitePerson, "DELETE FROM PVisits")
        Query(SqlitePerson, "DELETE FROM PData")
        main = MainWindow()
        ' In the program the main window is its default instance, which BtnVisits names.
        Dim forms = GetType(OrgAnaLite_Menu).Assembly.GetType("OrganonAnalysis_Lite_jalrolia.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' MyProject.Forms is non-public, so its private field is set through reflection to make
        ' the default instance this test's window.
        forms.GetType().GetField("m_OrgAnaLite_Menu").SetValue(forms, main)
        main.MenuItem_14.PerformClick()
        Return Opened(Of FrmPersons)()
    End Function

    ''' <summary>Types into a box as the user does (the box's key handler runs).</summary>
    Private Shared Sub Type(box As TextBox, text As String)
        box.Text = text
        ' Setting Text does not raise KeyPress, so the protected OnKeyPress is called with the
        ' text's last character, or backspace (ChrW(8)) for empty text. For example, "PAPAS" sends
        ' 'S'.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyPressEventArgs(If(text = "", ChrW(8), text.Last()))})
    End Sub

    ''' <summary>
    ''' Month and day are combo indices, not values: index 4 shows "05" and index 14 shows "15". The
    ''' year is selected by value. The patient is saved at the end, and the stored sex is 0 for
    ''' female.
    ''' </summary>
    Private Shared Sub AddPatient(f As FrmPersons, last As String, first As String, Optional year As Integer = 1970, Optional month As Integer = 0, Optional day As Integer = 0,
                                  Optional female As Boolean = False, Optional hght As String = "170", Optional weight As String = "70", Optional notes As String = "")
        f.BtnIns.PerformClick()
        Type(f.TxtLName, last)
        Type(f.TxtFName, first)
        f.CmbYear.SelectedItem = year
        f.CmbMonth.SelectedIndex = month
        f.CmbDate.SelectedIndex = day
        If female Then f.RBtnFeMale.Checked = True Else f.RBtnMale.Checked = True
        Type(f.TxtHght, hght)
        Type(f.TxtWeight, weight)
        f.TxtSxolio.Text = notes
        f.BtnUpDt.PerformClick()
    End Sub

    ''' <summary>
    ''' RBtn3 lists every patient, RBtn1 lists surnames beginning with the text and RBtn2 lists
    ''' surnames containing it. The listed surnames are returned in list order.
    ''' </summary>
    Private Shared Function Search(f As FrmPersons, way As RadioButton, text As String) As String()
        way.Checked = True
        f.TxtSlct.Text = text
        f.BtnEpilogi.PerformClick()
        Return f.LstPersons.Items.Cast(Of PersonType).Select(Function(p) p.LstName).ToArray()
    End Function

    Private Shared Sub Pick(f As FrmPersons, last As String)
        ' First throws when the surname is not listed, so a search must fill the list before a
        ' patient is picked.
        f.LstPersons.SelectedItem = f.LstPersons.Items.Cast(Of PersonType).First(Function(p) p.LstName = last)
    End Sub

    Private Shared Function Rows(sql As String) As String()
        ' Each row comes back as one string. The queries join their columns with '|' so that a
        ' whole row can be compared at once.
        Return Query(SqlitePerson, sql).ToArray()
    End Function

    ''' <summary>Fills the repertory's shared lists as the repertory does.</summary>
    Private Shared Sub Repertory(symptoms As String(), prescriptions As String())
        W_LstSymptms.Items.Clear()
        W_LstPrescription.Items.Clear()
        For i As Integer = 0 To symptoms.Length - 1
            ' Symptoms are numbered from 1 in the aaText items, while prescriptions are added as
            ' plain strings.
            W_LstSymptms.Items.Add(New aaText(i + 1, symptoms(i)))
        Next
        For Each p In prescriptions
            W_LstPrescription.Items.Add(p)
        Next
    End Sub

    ''' <summary>A new visit in the open visits window: its lists from the repertory, a comment, saved.</summary>
    Private Shared Sub AddVisit(v As FrmVisits, symptoms As String(), prescriptions As String(), comment As String)
        ' The add buttons take whatever is in the shared repertory lists, so those lists are
        ' filled before the new visit starts.
        Repertory(symptoms, prescriptions)
        v.BtnIns.PerformClick()
        v.BtnAddSmptm.PerformClick()
        v.BtnAddPrsc.PerformClick()
        v.TxtSxolio.Text = comment
        v.BtnUpDt.PerformClick()
    End Sub

    ''' <summary>
    ''' Selecting a patient before pressing BtnVisits makes the visits window open for that patient.
    ''' </summary>
    Private Shared Function Visits(f As FrmPersons, last As String) As FrmVisits
        Pick(f, last)
        f.BtnVisits.PerformClick()
        Return Opened(Of FrmVisits)()
    End Function

    ''' <summary>Answers the notes editor: keeps what it showed, types the text and returns.</summary>
    Private Shared Function Editor(text As String, shown As List(Of String)) As Action(Of Form)
        ' The editor is modal, so the reply is queued with BeginInvoke and runs once the editor is
        ' shown. It records the incoming text, replaces it and presses Exit.
        Return Sub(w) w.BeginInvoke(Sub()
                                        shown.Add(DirectCast(w, TextWriter).TxtPerigrafi.Text)
                                        DirectCast(w, TextWriter).TxtPerigrafi.Text = text
                                        DirectCast(w, TextWriter).BtnExit.PerformClick()
                                    End Sub)
    End Function

    ''' <summary>
    ''' Three patients are added. Listing all sorts them by surname and sets the count to 3. "PAP"
    ''' matches surname beginnings and "POUL" matches anywhere in the surname. Empty text with
    ''' either filter shows PerMb02 each time, while listing all with empty text shows nothing.
    ''' </summary>
    <Fact>
    Public Sub Patients_ListAllOrBySurnameBeginningOrContaining_EmptyTextRefused()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        Using ui As New Ui()
            AddPatient(f, "PAPADOPOULOS", "NIKOS")
            AddPatient(f, "KOSTOPOULOU", "MARIA", female:=True)
            AddPatient(f, "PAPAS", "GIORGOS")
            Assert.Equal({"KOSTOPOULOU", "PAPADOPOULOS", "PAPAS"}, Search(f, f.RBtn3, ""))
            Assert.Equal("3", f.TxtCnt.Text)
            Assert.Equal({"PAPADOPOULOS", "PAPAS"}, Search(f, f.RBtn1, "PAP"))
            Assert.Equal({"KOSTOPOULOU", "PAPADOPOULOS"}, Search(f, f.RBtn2, "POUL"))
            Assert.Empty(ui.Seen)
            Search(f, f.RBtn1, "")
            Search(f, f.RBtn2, "")
            Assert.Equal({Msg("PerMb02"), Msg("PerMb02")}, ui.Seen)
        End Using
        main.Close()
    End Sub

    ''' <summary>
    ''' The second patient is given id 2. The row stores sex 0 for female, month and day as indices
    ''' 4 and 14, and today's date as yyyy-MM-dd.
    ''' </summary>
    <Fact>
    Public Sub Patients_NewPatientIsStoredWithNextIdAndEveryField()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        Using ui As New Ui()
            AddPatient(f, "PAPAS", "GIORGOS")
            AddPatient(f, "KOSTOPOULOU", "MARIA", 1985, 4, 14, True, "165", "58", "Migraines")
            Assert.Empty(ui.Seen)
        End Using
        Assert.Equal(2, W_PersonId)
        Assert.Equal({"2|KOSTOPOULOU|MARIA|0|165|58|1985|4|14|Migraines|" & Today.ToString("yyyy-MM-dd")},
                     Rows("SELECT PDid||'|'||LName||'|'||FName||'|'||Sex||'|'||Hght||'|'||Weight||'|'||YY||'|'||MMidx||'|'||DDidx||'|'||sxolio||'|'||DateCrt FROM PData WHERE LName='KOSTOPOULOU'"))
        main.Close()
    End Sub

    ''' <summary>
    ''' Loading a patient turns the stored indices back into two-digit text: month 11 shows "12" and
    ''' day 30 shows "31". A loaded patient enables delete and disables save until something
    ''' changes.
    ''' </summary>
    <Fact>
    Public Sub Patients_SelectingAPatientLoadsEveryFieldBack()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        AddPatient(f, "KOSTOPOULOU", "MARIA", 1985, 4, 14, True, "165", "58", "Migraines")
        AddPatient(f, "PAPAS", "GIORGOS", 1960, 11, 30, False, "181", "90", "Gout")
        Search(f, f.RBtn3, "")
        For Each c In {("PAPAS", "GIORGOS", 1960, "12", "31", True, "181", "90", "Gout"), ("KOSTOPOULOU", "MARIA", 1985, "05", "15", False, "165", "58", "Migraines")}
            Pick(f, c.Item1)
            Assert.Equal({c.Item1, c.Item2, c.Item4, c.Item5, c.Item7, c.Item8, c.Item9, Today.ToString("yyyy-MM-dd")},
                         {f.TxtLName.Text, f.TxtFName.Text, f.CmbMonth.Text, f.CmbDate.Text, f.TxtHght.Text, f.TxtWeight.Text, f.TxtSxolio.Text, f.TxtLastUpdate.Text})
            Assert.Equal(c.Item3, f.CmbYear.SelectedItem)
            Assert.Equal(c.Item6, f.RBtnMale.Checked)
            Assert.True(f.BtnDel.Enabled)
            Assert.False(f.BtnUpDt.Enabled)
        Next
        main.Close()
    End Sub

    ''' <summary>
    ''' Retyping the weight of the selected patient and saving updates only that row, and the
    ''' selection and text stay. A patient who has just been inserted stays current, so changing the
    ''' weight and saving again updates his row (75 becomes 77) instead of adding another.
    ''' </summary>
    <Fact>
    Public Sub Patients_ChangingAFieldAndSavingUpdatesThatPatient()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        Using ui As New Ui()
            AddPatient(f, "KOSTOPOULOU", "MARIA", weight:="58")
            AddPatient(f, "PAPAS", "GIORGOS", weight:="90")
            Search(f, f.RBtn3, "")
            Pick(f, "PAPAS")
            Type(f.TxtWeight, "84")
            f.BtnUpDt.PerformClick()
            Assert.Empty(ui.Seen)
        End Using
        Assert.Equal({"KOSTOPOULOU 58", "PAPAS 84"}, Rows("SELECT LName||' '||Weight FROM PData ORDER BY LName"))
        Assert.Equal("PAPAS", DirectCast(f.LstPersons.SelectedItem, PersonType).LstName)
        Assert.Equal("84", f.TxtWeight.Text)
        AddPatient(f, "ZERVAS", "ALEKOS", weight:="75")
        Type(f.TxtWeight, "77")
        f.BtnUpDt.PerformClick()
        Assert.Equal({"KOSTOPOULOU 58", "PAPAS 84", "ZERVAS 77"}, Rows("SELECT LName||' '||Weight FROM PData ORDER BY LName"))
        main.Close()
    End Sub

    ''' <summary>
    ''' Delete asks first. The No answer keeps both patients. The Yes answer removes the patient and
    ''' both of his visits, and its message is PerMb07_a, a line break, PerMb07_b and the surname.
    ''' </summary>
    <Fact>
    Public Sub Patients_DeleteAsksAndRemovesThePatientAndHisVisits()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        Using ui As New Ui(DialogResult.No, DialogResult.Yes)
            AddPatient(f, "KOSTOPOULOU", "MARIA")
            AddPatient(f, "PAPAS", "GIORGOS")
            Search(f, f.RBtn3, "")
            Dim v = Visits(f, "PAPAS")
            AddVisit(v, {"FEVER"}, {"Bell. 30C"}, "")
            AddVisit(v, {"COUGH"}, {"Dros. 30C"}, "")
            Pick(f, "PAPAS")
            f.BtnDel.PerformClick()
            Assert.Equal(2, Search(f, f.RBtn3, "").Length)
            Pick(f, "PAPAS")
            f.BtnDel.PerformClick()
            Assert.Equal(2, ui.Seen.Count)
            Assert.Equal(Msg("PerMb07_a") & vbCrLf & Msg("PerMb07_b") & "PAPAS", ui.Seen(1))
        End Using
        Assert.Equal({"KOSTOPOULOU"}, Items(f.LstPersons).Select(Function(s) s.Split(" "c)(0)).ToArray())
        Assert.Equal({"KOSTOPOULOU"}, Rows("SELECT LName FROM PData"))
        Assert.Equal({"0"}, Rows("SELECT COUNT(*) FROM PVisits"))
        main.Close()
    End Sub

    ''' <summary>
    ''' Closing with no patient chosen shows PerMb03 and keeps the form open. An empty surname on
    ''' insert or on update shows PerMb01 and stores nothing. Once the list is filled again, Exit
    ''' closes without a message, W_PERSONS returns to 0 and W_LName still holds the saved surname.
    ''' </summary>
    <Fact>
    Public Sub Patients_EmptySurnameAndClosingWithNoPatientAreRefused()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        Using ui As New Ui()
            f.BtnExit.PerformClick()
            AddPatient(f, "", "NIKOS")
            AddPatient(f, "PAPAS", "GIORGOS")
            Search(f, f.RBtn3, "")
            Type(f.TxtLName, "")
            f.BtnUpDt.PerformClick()
            Assert.Equal({Msg("PerMb03"), Msg("PerMb01"), Msg("PerMb01")}, ui.Seen)
            Assert.Equal({"PAPAS"}, Rows("SELECT LName FROM PData"))
            Assert.True(f.Visible)
            Search(f, f.RBtn3, "")
            f.BtnExit.PerformClick()
            Assert.Equal(3, ui.Seen.Count)
        End Using
        Assert.True(f.IsDisposed)
        Assert.Equal(0, W_PERSONS)
        Assert.Equal("PAPAS", W_LName)
        main.Close()
    End Sub

    <Fact>
    Public Sub Patients_NotesEditorBringsBackItsTextWithTabsAndControlCharactersReplaced()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        Dim shown As New List(Of String)
        ' The editor receives the notes with the apostrophe already replaced by the character
        ' asserted below. The returned text has the same replacement, each tab becomes one space
        ' and CRLF becomes two spaces. "sleep", tab, "well", CRLF, "thirst" comes back as "sleep
        ' well  thirst". Save is enabled afterwards.
        Using ui As New Ui(Editor("Doesn't sleep" & vbTab & "well" & vbCrLf & "thirst", shown))
            f.TxtSxolio.Text = "It's cold"
            f.BtnSxolia.PerformClick()
        End Using
        Assert.Equal({"It΄s cold"}, shown)
        Assert.Equal("Doesn΄t sleep well  thirst", f.TxtSxolio.Text)
        Assert.True(f.BtnUpDt.Enabled)
        main.Close()
    End Sub

    ''' <summary>
    ''' With no patient chosen, the visits item shows MMmb09 and opens nothing. Once a patient is
    ''' listed, it opens his visits with his names and with the date starting with today's date and
    ''' a space.
    ''' </summary>
    <Fact>
    Public Sub Visits_FromTheMenuNeedAChosenPatient()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        Using ui As New Ui()
            main.MenuItem_14a.PerformClick()
            Assert.Equal({Msg("MMmb09")}, ui.Seen)
            Assert.Null(Opened(Of FrmVisits)())
            AddPatient(f, "PAPAS", "GIORGOS")
            Search(f, f.RBtn3, "")
            main.MenuItem_14a.PerformClick()
            Assert.Single(ui.Seen)
        End Using
        Dim v = Opened(Of FrmVisits)()
        Assert.Equal({"PAPAS", "GIORGOS"}, {v.TxtLName.Text, v.TxtFName.Text})
        Assert.StartsWith(CStr(Today) & " ", v.TxtDate.Text)
        main.Close()
    End Sub

    ''' <summary>
    ''' A first visit opens with an empty visit list, ready to insert. Empty repertory lists give
    ''' VsMb04 and VsMb05. Adding symptoms twice keeps them sorted without duplicates. Saving
    ''' without a prescription shows VsMb01 and a space, and stores nothing. After the removals the
    ''' counts are 2 and 1. The successful save shows no message and stores visit 1 for patient 2,
    ''' with its symptoms joined by "_".
    ''' </summary>
    <Fact>
    Public Sub Visits_FirstVisitOpensInInsertMode_ListsFromTheRepertoryAddedAndRemoved_SaveInserts()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        AddPatient(f, "KOSTOPOULOU", "MARIA")
        AddPatient(f, "PAPAS", "GIORGOS")
        Search(f, f.RBtn3, "")
        Dim v = Visits(f, "PAPAS")
        Assert.StartsWith(CStr(Today) & " ", v.TxtDate.Text)
        Assert.Empty(v.LstVisits.Items)
        Using ui As New Ui(DialogResult.OK, DialogResult.OK, DialogResult.No)
            Repertory({}, {})
            v.BtnAddSmptm.PerformClick()
            v.BtnAddPrsc.PerformClick()
            Assert.Equal({Msg("VsMb04"), Msg("VsMb05")}, ui.Seen)
            Repertory({"HEADACHE", "FEVER", "THIRST"}, {"Bell. 30C", "Nux-v. 200C"})
            v.BtnAddSmptm.PerformClick()
            v.BtnAddSmptm.PerformClick()
            v.BtnUpDt.PerformClick()
            Assert.Equal(Msg("VsMb01") & " ", ui.Seen.Last())
            Assert.Equal({"FEVER", "HEADACHE", "THIRST"}, Items(v.LstSymptoms))
            Assert.Empty(Rows("SELECT VisitId FROM PVisits"))
            v.BtnAddPrsc.PerformClick()
            Assert.Equal({"FEVER", "HEADACHE", "THIRST"}, Items(v.LstSymptoms))
            v.LstSymptoms.SelectedItem = "THIRST"
            v.BtnSubSmptm.PerformClick()
            v.LstPrescription.SelectedItem = "Nux-v. 200C"
            v.BtnSubPrsc.PerformClick()
            Assert.Equal({"2", "1"}, {v.TxtCntSmpt.Text, v.TxtCntPrsc.Text})
            v.TxtSxolio.Text = "First visit"
            Dim dated = v.TxtDate.Text
            v.BtnUpDt.PerformClick()
            Assert.Equal(3, ui.Seen.Count)
            Assert.Equal({"1|2|" & dated & "|FEVER_HEADACHE|Bell. 30C|First visit"}, Rows("SELECT VisitId||'|'||PersonId||'|'||DateVst||'|'||Diagnosis||'|'||Therapy||'|'||Comments FROM PVisits"))
        End Using
        Assert.Equal({v.TxtDate.Text}, Items(v.LstVisits))
        Assert.Equal("1", v.TxtVstCnt.Text)
        main.Close()
    End Sub

    ''' <summary>
    ''' Visit ids run across patients, so the first patient's visit is 1 and the second patient's
    ''' are 2 to 4. After an insert the newest visit is selected, and selecting an older one loads
    ''' its lists and comment. Removing a symptom and saving updates visit 2 in place. Delete
    ''' answered No keeps the visit, and Yes removes visit 3. Delete while inserting shows VsMb06.
    ''' The delete question is VsMb07, a line break, the visit date and " ;".
    ''' </summary>
    <Fact>
    Public Sub Visits_SelectingAnOlderVisitLoadsIt_ChangingUpdatesIt_DeleteAsksAndRemovesIt()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        AddPatient(f, "KOSTOPOULOU", "MARIA")
        AddPatient(f, "PAPAS", "GIORGOS")
        Search(f, f.RBtn3, "")
        Using ui As New Ui(DialogResult.No, DialogResult.Yes)
            Dim v = Visits(f, "KOSTOPOULOU")
            AddVisit(v, {"COUGH"}, {"Dros. 30C"}, "Winter")
            v.Close()
            v = Visits(f, "PAPAS")
            AddVisit(v, {"HEADACHE", "FEVER"}, {"Bell. 30C"}, "First")
            AddVisit(v, {"THIRST"}, {"Bry. 30C", "Nux-v. 200C"}, "Second")
            AddVisit(v, {"CHILL"}, {"Acon. 30C"}, "Third")
            Assert.Equal(3, v.LstVisits.Items.Count)
            Assert.Equal(v.LstVisits.Items.Count - 1, v.LstVisits.SelectedIndex)
            Assert.Equal({"CHILL"}, Items(v.LstSymptoms))
            v.LstVisits.SelectedIndex = 0
            Assert.Equal({"FEVER", "HEADACHE"}, Items(v.LstSymptoms))
            Assert.Equal({"Bell. 30C"}, Items(v.LstPrescription))
            Assert.Equal("First", v.TxtSxolio.Text)
            v.LstSymptoms.SelectedItem = "HEADACHE"
            v.BtnSubSmptm.PerformClick()
            v.BtnUpDt.PerformClick()
            Assert.Equal({"2|FEVER|Bell. 30C|First", "3|THIRST|Bry. 30C_Nux-v. 200C|Second", "4|CHILL|Acon. 30C|Third"},
                         Rows("SELECT VisitId||'|'||Diagnosis||'|'||Therapy||'|'||Comments FROM PVisits WHERE PersonId=2 ORDER BY VisitId"))
            v.LstVisits.SelectedIndex = 1
            Dim dated = v.TxtDate.Text
            v.BtnDel.PerformClick()
            Assert.Equal(3, v.LstVisits.Items.Count)
            v.LstVisits.SelectedIndex = 1
            v.BtnDel.PerformClick()
            v.BtnCnsl.PerformClick()
            v.BtnIns.PerformClick()
            v.BtnDel.PerformClick()
            Assert.Equal({Msg("VsMb07") & vbCrLf & dated & " ;", Msg("VsMb07") & vbCrLf & dated & " ;", Msg("VsMb06")}, ui.Seen)
            Assert.Equal(2, v.LstVisits.Items.Count)
        End Using
        Assert.Equal({"1", "2", "4"}, Rows("SELECT VisitId FROM PVisits ORDER BY VisitId"))
        main.Close()
    End Sub

    <Fact>
    Public Sub Visits_StoreVisitSavesItAndWritesItsTextFileIntoTheTherapyFolder()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        AddPatient(f, "PAPAS", "GIORGOS")
        Search(f, f.RBtn3, "")
        Dim v = Visits(f, "PAPAS")
        ' The offered name is the first name, "_", the surname, "_" and today's date with "/"
        ' replaced by "_", followed by ".txt".
        Dim file = IO.Path.Combine(Application.StartupPath, "Therapy", "GIORGOS_PAPAS_" & CStr(Today).Replace("/", "_") & ".txt")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Dim offered As String = Nothing
        ' The save dialog is accepted through its AcceptButton once it is shown. Before that, the
        ' ".txt" name in its combo box is recorded.
        Dim save As Action(Of Form) = Sub(d) d.BeginInvoke(Sub()
                                                               offered = d.Controls.OfType(Of ComboBox).Select(Function(c) c.Text).First(Function(t) t.EndsWith(".txt"))
                                                               DirectCast(d.AcceptButton, Button).PerformClick()
                                                           End Sub)
        Using ui As New Ui(save)
            Repertory({"HEADACHE", "FEVER"}, {"Bell. 30C"})
            v.BtnAddSmptm.PerformClick()
            v.BtnAddPrsc.PerformClick()
            v.TxtSxolio.Text = "Better"
            v.BtnStorVisit.PerformClick()
            Assert.Empty(ui.Seen)
        End Using
        Assert.Equal(IO.Path.GetFileName(file), offered)
        Assert.Equal({"FEVER_HEADACHE"}, Rows("SELECT Diagnosis FROM PVisits"))
        ' Blank lines are dropped. The file holds the names separated by two spaces, the visit
        ' line, then each Greek heading followed by its sorted symptoms, its prescriptions and the
        ' comment.
        Dim lines = IO.File.ReadAllLines(file).Where(Function(l) l <> "").ToArray()
        Assert.Equal({"PAPAS  GIORGOS", "Επίσκεψη " & v.TxtDate.Text, "ΣΥΜΠΤΩΜΑΤΑ", "FEVER", "HEADACHE", "ΑΓΩΓΗ", "Bell. 30C", "ΣΧΟΛΙΑ", "Better"}, lines)
        main.Close()
    End Sub

    ''' <summary>
    ''' A new patient gets the largest id plus one: after id 1 of three is deleted, the next patient
    ''' is 4. A symptom "E_F" is stored unchanged but reloads as E and F because the list is split
    ''' on "_". Deleting a patient removes only that patient's visits, so visit 1 of patient 3
    ''' remains, and the open visits window is closed.
    ''' </summary>
    <Fact>
    Public Sub Rules_IdsAreTheLargestPlusOne_ListsJoinWithUnderscoreAndSplitOnReload_DeleteTakesOnlyThatPatientsVisits()
        Dim main As OrgAnaLite_Menu = Nothing
        Dim f = Persons(main)
        Using ui As New Ui(DialogResult.Yes, DialogResult.Yes)
            AddPatient(f, "ALEXIOU", "ANNA")
            AddPatient(f, "BEKAS", "ELENI")
            AddPatient(f, "GEORGIOU", "PETROS")
            Search(f, f.RBtn3, "")
            Pick(f, "ALEXIOU")
            f.BtnDel.PerformClick()
            AddPatient(f, "DIMOU", "KOSTAS")
            Assert.Equal({"2 BEKAS", "3 GEORGIOU", "4 DIMOU"}, Rows("SELECT PDid||' '||LName FROM PData ORDER BY PDid"))
            Search(f, f.RBtn3, "")
            Dim v = Visits(f, "GEORGIOU")
            AddVisit(v, {"A", "B", "C"}, {"X"}, "")
            v.Close()
            v = Visits(f, "BEKAS")
            AddVisit(v, {"D"}, {"Y", "Z"}, "")
            AddVisit(v, {"E_F"}, {"W"}, "")
            Assert.Equal({"1|3|A_B_C|X", "2|2|D|Y_Z", "3|2|E_F|W"}, Rows("SELECT VisitId||'|'||PersonId||'|'||Diagnosis||'|'||Therapy FROM PVisits ORDER BY VisitId"))
            Assert.Equal({"E", "F"}, Items(v.LstSymptoms))
            v.LstVisits.SelectedIndex = 0
            Assert.Equal({"D"}, Items(v.LstSymptoms))
            Assert.Equal({"Y", "Z"}, Items(v.LstPrescription))
            Pick(f, "BEKAS")
            f.BtnDel.PerformClick()
            Assert.Equal(2, ui.Seen.Count)
        End Using
        Assert.Equal({"1|3"}, Rows("SELECT VisitId||'|'||PersonId FROM PVisits"))
        Assert.Null(Opened(Of FrmVisits)())
        main.Close()
    End Sub
End Class
