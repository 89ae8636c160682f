' Lists, edits, inserts, deletes and exports the visit records of the current person, which are
' kept in the PVisits table of the SQLite database named by SqlitePerson. Every database method
' opens the shared SQLconnect, runs its commands and closes it on both its success and error
' paths, so each method expects the connection to be closed when it starts. Symptoms and
' prescriptions are each stored in one text column: items are joined with "_" on save and split on
' "_" on load. The flags InsIndex and UpDateIndex record whether the shown visit is new or edited.
' The button handlers set them, and Update_Visit reads them to choose between an insert and an
' update.
Imports System.Data.SQLite
Imports OrganonAnalysis_Lite_jalrolia.Global

Public Class FrmVisits

    ''' <summary>
    ''' True when a stored visit is shown and may differ from its row. The edit buttons set it only
    ''' outside insert mode, so a new visit is never saved as an update.
    ''' </summary>
    Dim UpDateIndex As Boolean
    ''' <summary>
    ''' True while the form shows a visit started by NewVisit that has no row yet. Update_Visit
    ''' checks it before UpDateIndex.
    ''' </summary>
    Dim InsIndex As Boolean
    ''' <summary>
    ''' Single connection used by every database method of the form. Load sets its connection string
    ''' before the first query.
    ''' </summary>
    Dim SQLconnect As New SQLiteConnection

    Dim SQLiteCommand As SQLiteCommand
    Dim CurrentPerson As PersonType
    Dim CurrentName As String
    Dim Dat As String
    Dim Tim As String
    ''' <summary>
    ''' The visit picked in LstVisits. Its id selects the row for Fill_AVisit, UpDateVisit and
    ''' DltVisit, and its Val is the shown date.
    ''' </summary>
    Dim SelctdVisit As IdText
    Dim RM As New System.Resources.ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(FrmVisits).Assembly)
    Private Sub FrmVisits_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        W_VISITS = 0
    End Sub

    Private Sub FrmVisits_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim frmSize As Rectangle = SystemInformation.WorkingArea

        MaximizeBox = False
        DisableCloseButton(Me.Handle)
        MaximizeBox = False
        FormBorderStyle = FormBorderStyle.FixedSingle
        KeyPreview = True


        TxtLName.CharacterCasing = CharacterCasing.Upper
        SetValues()
        ' Must be set before Fill_LstVisits below opens the connection.
        SQLconnect.ConnectionString = SqlitePerson
        BtnUpDt.Enabled = False


        ' Fill_LstVisits selects the last visit, which raises SelectedIndexChanged, loads that
        ' visit and sets UpDateIndex True. The next two lines reset the flags, so a freshly opened
        ' form has no pending edit.
        Fill_LstVisits()
        InsIndex = False
        UpDateIndex = False
        ' With no stored visits, the form starts in insert mode with the current date and time and
        ' empty lists.
        If LstVisits.Items.Count = 0 Then NewVisit()
        If W_AppLang = 1 Then
            ToolTip1.ToolTipTitle = "Επισκέψεις"
        Else
            ToolTip1.ToolTipTitle = "Visits"
        End If

    End Sub

    ''' <summary>
    ''' Copies the global first and last name into the read-only header boxes and always returns 1.
    ''' </summary>
    Public Function SetValues() As Integer
        TxtLName.Text = W_LName
        TxtFName.Text = W_FName
        Return 1
    End Function
    ''' <summary>
    ''' Copies the Name of each aaText item in W_LstSymptms into LstSymptoms, skipping names already
    ''' listed. The returned Index is the source count: with 3 items the loop exits with Index 3,
    ''' and with none it stays 0.
    ''' </summary>
    Public Function AddSymptoms() As Integer
        Dim Index As Integer
        Dim tmpItem As aaText
        For Index = 0 To W_LstSymptms.Items.Count - 1
            tmpItem = W_LstSymptms.Items(Index)
            If Not (LstSymptoms.Items.Contains(tmpItem.Name)) Then LstSymptoms.Items.Add(tmpItem.Name)
        Next Index
        Return Index
    End Function
    ''' <summary>
    ''' Same merge as AddSymptoms, but the source items are plain strings. Duplicates are skipped by
    ''' string equality.
    ''' </summary>
    Public Function AddPrescription() As Integer
        Dim Index As Integer
        Dim tmpItem As String
        For Index = 0 To W_LstPrescription.Items.Count - 1
            tmpItem = W_LstPrescription.Items.Item(Index)
            If Not (LstPrescription.Items.Contains(tmpItem)) Then LstPrescription.Items.Add(tmpItem)
        Next Index

        Return Index
    End Function
    ''' <summary>
    ''' Stores the shown visit as a new row for W_PersonId and returns True only once the INSERT has
    ''' run. A declined prompt or any error returns False, and Update_Visit then keeps insert mode.
    ''' </summary>
    Private Function InsertEpiskepsi() As Boolean
        Dim MbRslt As MsgBoxResult
        Dim SQLiteCmd As New SQLiteCommand
        Dim SQLiteCmd_2 As New SQLiteCommand
        Dim NewId As Integer
        ' An empty list only warns. Answering Yes saves anyway and stores an empty string in that
        ' column.
        If LstSymptoms.Items.Count < 1 Or LstPrescription.Items.Count < 1 Then
            MbRslt = MessageBox.Show(RM.GetString("VsMb01") & " ", RM.GetString("Visits00") & " ", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
            If MbRslt = MsgBoxResult.No Then Return False
        End If
        Dim SQLstr As String = ""
        Dim Symptoms As String = ""
        ' Joins the items with "_" and drops the trailing separator: "a","b" gives "a_b_" and then
        ' "a_b". Fill_AVisit splits on the same character, so an item containing "_" comes back as
        ' two items.
        If LstSymptoms.Items.Count > 0 Then
            For ctr = 0 To LstSymptoms.Items.Count - 1
                Symptoms &= LstSymptoms.Items(ctr) & "_"
            Next
            Symptoms = Symptoms.Substring(0, Symptoms.Length - 1)
        End If
        Dim Prescrptn As String = ""
        If LstPrescription.Items.Count > 0 Then
            For ctr = 0 To LstPrescription.Items.Count - 1
                Prescrptn &= LstPrescription.Items(ctr) & "_"
            Next
            Prescrptn = Prescrptn.Substring(0, Prescrptn.Length - 1)
        End If
        Dim Result As Boolean = False
        ' From here on, any runtime error jumps to VisErr, which shows the error, closes the
        ' connection and returns False.
        On Error GoTo VisErr
        SQLconnect.Open()

        SQLstr = "PRAGMA journal_mode = TRUNCATE"

        SQLiteCmd_2.Connection = SQLconnect
        SQLiteCmd_2.CommandText = SQLstr

        SQLiteCmd_2.ExecuteNonQuery()

        ' The new id is one above the largest stored VisitId. An empty table gives NULL, which
        ' CheckDBNull reports as "N/A", so the first visit gets id 1. A largest id of 7 gives 8.
        SQLstr = "SELECT MAX(VisitId) FROM PVisits"
        SQLiteCmd.CommandText = SQLstr
        SQLiteCmd.Connection = SQLconnect

        Dim SQLiteRead As SQLiteDataReader
        SQLiteRead = SQLiteCmd.ExecuteReader

        While SQLiteRead.Read
            If CheckDBNull(SQLiteRead(0), enumObjectType.StrType) = "N/A" Then
                NewId = 0
            Else
                NewId = CheckDBNull(SQLiteRead(0), enumObjectType.StrType)

            End If

        End While
        NewId = NewId + 1

        ' The reader must be closed before the same connection runs the INSERT.
        SQLiteRead.Close()

        SQLstr = "INSERT INTO PVisits  (VisitId, PersonId,  DateVst, Diagnosis, Therapy, Comments) "
        ' VisitId and PersonId are numbers built into the text. The date and the three text fields
        ' go in as parameters.
        SQLstr = SQLstr & "VALUES (" & NewId & ", " & W_PersonId & ", "

        SQLstr = SQLstr & " @DateVst ,"
        SQLstr = SQLstr & " @Diagnosis ,"
        SQLstr = SQLstr & " @Therapy ,"
        SQLstr = SQLstr & " @Comments )"


        SQLiteCmd_2.Connection = SQLconnect
        SQLiteCmd_2.CommandText = SQLstr
        SQLiteCmd_2.Parameters.AddWithValue("@DateVst", TxtDate.Text)
        SQLiteCmd_2.Parameters.AddWithValue("@Diagnosis", Symptoms)
        SQLiteCmd_2.Parameters.AddWithValue("@Therapy", Prescrptn)
        SQLiteCmd_2.Parameters.AddWithValue("@Comments", TxtSxolio.Text)

        SQLiteCmd_2.ExecuteNonQuery()
        Result = True
        ' Refreshes the counter boxes from the saved lists.
        IncChngbx()
        GoTo VisEnd
VisErr:
        MessageBox.Show(Err.Number & "  " & Err.Description, RM.GetString("Visits00") & " ")
        SQLconnect.Close()
        Return Result
VisEnd:
        SQLconnect.Close()
        Return Result
    End Function
    ''' <summary>
    ''' Loads the row of SelctdVisit.id into the symptom and prescription lists and the comment box,
    ''' and updates the counters. It returns True once the reader is done.
    ''' </summary>
    Public Function Fill_AVisit() As Boolean
        Dim SQLiteCmd As New SQLiteCommand
        Dim Result As Boolean = False
        Dim Symptoms As String = ""
        Dim SQLstr As String = ""
        Dim Prescrptn As String = ""
        Dim SQLiteRead As SQLiteDataReader
        SQLstr = "SELECT * FROM PVisits WHERE VisitId =" & SelctdVisit.id
        On Error GoTo VisErr

        SQLconnect.Open()

        SQLiteCmd.CommandText = SQLstr
        SQLiteCmd.Connection = SQLconnect
        SQLiteRead = SQLiteCmd.ExecuteReader()

        ' With no matching row, Symptoms and Prescrptn stay "" and the lists end empty, while
        ' TxtSxolio keeps its earlier text.
        While SQLiteRead.Read
            Symptoms = CheckDBNull(SQLiteRead("Diagnosis"), enumObjectType.StrType)
            Prescrptn = CheckDBNull(SQLiteRead("Therapy"), enumObjectType.StrType)
            TxtSxolio.Text = CheckDBNull(SQLiteRead("Comments"), enumObjectType.StrType)
        End While
        Dim TmpArr() As String
        LstSymptoms.Items.Clear()
        ' In VB an empty string equals Nothing, so an empty column adds no item. "a_b" adds two
        ' items, and text without "_" adds one.
        If Symptoms <> Nothing Then
            If Symptoms.Contains("_") Then
                TmpArr = Symptoms.Split("_")
                For ctr = 0 To TmpArr.Length - 1
                    LstSymptoms.Items.Add(TmpArr(ctr))
                Next
            Else
                LstSymptoms.Items.Add(Symptoms)
            End If
        End If
        TxtCntSmpt.Text = LstSymptoms.Items.Count

        LstPrescription.Items.Clear()
        If Prescrptn <> Nothing Then
            If Prescrptn.Contains("_") Then
                TmpArr = Prescrptn.Split("_")
                For ctr = 0 To TmpArr.Length - 1
                    LstPrescription.Items.Add(TmpArr(ctr))
                Next
            Else
                LstPrescription.Items.Add(Prescrptn)
            End If
        End If
        TxtCntPrsc.Text = LstPrescription.Items.Count

        ' The reader is closed before the connection. VisEnd closes the connection again, which
        ' has no effect on a closed one.
        SQLiteRead.Close()
        SQLconnect.Close()
        Result = True
        GoTo VisEnd
VisErr:
        MessageBox.Show(Err.Number & "  " & Err.Description, RM.GetString("Visits00") & " ")
        SQLconnect.Close()
        Return Result
VisEnd:
        SQLconnect.Close()
        Return Result
    End Function
    ''' <summary>
    ''' Rebuilds LstVisits from this person's visits, ordered by VisitId, so the newest id is last.
    ''' It then selects that last entry and shows the count.
    ''' </summary>
    Public Function Fill_LstVisits() As Boolean
        Dim SQLiteCmd As New SQLiteCommand
        Dim Result As Boolean = False
        Dim Vis As IdText

        Dim SQLstr As String = "SELECT VisitId, DateVst FROM PVisits " _
                                & "WHERE PersonId =" & W_PersonId & " ORDER BY VisitId"
        Dim SQLiteRead As SQLiteDataReader
        On Error GoTo VisErr

        SQLconnect.Open()

        SQLiteCmd.CommandText = SQLstr

        SQLiteCmd.Connection = SQLconnect

        ' Clearing before reading makes a refresh replace the entries instead of appending to
        ' them.
        LstVisits.Items.Clear()

        SQLiteRead = SQLiteCmd.ExecuteReader()

        While SQLiteRead.Read

            Vis.id = CheckDBNull(SQLiteRead("VisitId"), enumObjectType.StrType)
            Vis.Val = CheckDBNull(SQLiteRead("DateVst"), enumObjectType.StrType)
            LstVisits.Items.Add(Vis)
        End While
        SQLiteRead.Close()
        ' The connection is closed before SelectedIndex is set, because the SelectedIndexChanged
        ' handler calls Fill_AVisit, which opens the same connection.
        SQLconnect.Close()
        ' Selecting the last entry loads it and sets UpDateIndex True. Callers that reload after a
        ' save reset the flags afterwards.
        If LstVisits.Items.Count > 0 Then LstVisits.SelectedIndex = LstVisits.Items.Count - 1
        TxtVstCnt.Text = LstVisits.Items.Count

        Result = True
        GoTo VisEnd
VisErr:
        MessageBox.Show(Err.Number & "  " & Err.Description, RM.GetString("Visits00") & " ")
        SQLconnect.Close()
        Return Result
VisEnd:
        SQLconnect.Close()
        Return Result
    End Function
    ''' <summary>
    ''' Rewrites Diagnosis, Therapy and Comments of the selected visit. The visit date is not
    ''' changed. It returns True only when the UPDATE has run.
    ''' </summary>
    Public Function UpDateVisit() As Boolean
        Dim MbRslt As MsgBoxResult
        Dim SQLitecmd_2 As New SQLiteCommand
        Dim SQLstr As String

        Dim Result As Boolean = False
        If LstSymptoms.Items.Count < 1 Or LstPrescription.Items.Count < 1 Then
            MbRslt = MessageBox.Show(RM.GetString("VsMb01") & " ", RM.GetString("Visits00") & " ", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
            If MbRslt = MsgBoxResult.No Then Return Result
        End If


        Dim Symptoms As String = ""
        If LstSymptoms.Items.Count > 0 Then
            For ctr = 0 To LstSymptoms.Items.Count - 1
                Symptoms &= LstSymptoms.Items(ctr) & "_"
            Next
            Symptoms = Symptoms.Substring(0, Symptoms.Length - 1)
        End If

        Dim Prescrptn As String = ""
        If LstPrescription.Items.Count > 0 Then
            For ctr = 0 To LstPrescription.Items.Count - 1
                Prescrptn &= LstPrescription.Items(ctr) & "_"
            Next
            Prescrptn = Prescrptn.Substring(0, Prescrptn.Length - 1)
        End If


        ' Single quotes in the comment become spaces on update, while InsertEpiskepsi stores the
        ' comment as typed.
        Dim Comment = TxtSxolio.Text.Replace("'", " ")
        On Error GoTo VisErr
        SQLconnect.Open()

        SQLstr = "PRAGMA journal_mode = TRUNCATE"

        SQLitecmd_2.Connection = SQLconnect
        SQLitecmd_2.CommandText = SQLstr
        SQLitecmd_2.ExecuteNonQuery()

        SQLstr = "UPDATE PVisits SET "
        SQLstr = SQLstr & " Diagnosis= @Diagnosis ,"
        SQLstr = SQLstr & "Therapy= @Therapy ,"
        SQLstr = SQLstr & "Comments= @Comments "
        ' Only the row of SelctdVisit.id is changed, so a visit must have been selected through
        ' LstVisits first.
        SQLstr = SQLstr & "WHERE VisitId=" & SelctdVisit.id

        SQLitecmd_2.Connection = SQLconnect
        SQLitecmd_2.CommandText = SQLstr
        SQLitecmd_2.Parameters.AddWithValue("@Diagnosis", Symptoms)
        SQLitecmd_2.Parameters.AddWithValue("@Therapy", Prescrptn)
        SQLitecmd_2.Parameters.AddWithValue("@Comments", Comment)
        SQLitecmd_2.ExecuteNonQuery()
        Result = True
        IncChngbx()
        GoTo VisEnd
VisErr:
        MessageBox.Show(Err.Number & "  " & Err.Description, RM.GetString("Visits00") & " ")
        SQLconnect.Close()
        Return Result
VisEnd:
        SQLconnect.Close()
        Return Result

    End Function
    ''' <summary>
    ''' Deletes the selected visit's row and clears the shown lists and date. BtnDel reloads
    ''' LstVisits afterwards, which selects the newest remaining visit.
    ''' </summary>
    Public Function DltVisit() As Boolean
        Dim Result As Boolean
        Dim SQLitecmd_2 As New SQLiteCommand
        Dim SQLstr As String

        On Error GoTo VisErr
        SQLconnect.Open()

        SQLstr = "PRAGMA journal_mode = TRUNCATE"

        SQLitecmd_2.Connection = SQLconnect
        SQLitecmd_2.CommandText = SQLstr
        SQLitecmd_2.ExecuteNonQuery()


        SQLitecmd_2.Connection = SQLconnect
        SQLstr = "DELETE FROM PVisits WHERE VisitId=" & SelctdVisit.id
        SQLitecmd_2.CommandText = SQLstr
        SQLitecmd_2.ExecuteNonQuery()
        IncChngbx()
        LstSymptoms.Items.Clear()
        LstPrescription.Items.Clear()
        TxtDate.Text = ""
        GoTo VisEnd
VisErr:
        MessageBox.Show(Err.Number & "  " & Err.Description)
        SQLconnect.Close()
        Return Result
VisEnd:
        SQLconnect.Close()
        Return Result

    End Function
    ''' <summary>
    ''' Writes the shown visit to a text file picked in a save dialog and returns its path, or ""
    ''' when the dialog is cancelled. The file holds a header, then sections for symptoms,
    ''' treatments and comments, in the application language.
    ''' </summary>
    Private Function WriteTherapy(Optional ByVal StrOutFl As String = "") As String

        Dim TmpStr As String
        Dim DirTherapyName As String
        Dim ctr As Integer

        Dim SaveFileDialog1 As SaveFileDialog = New SaveFileDialog
        DirTherapyName = Application.StartupPath & "\Therapy"

        ' The date string follows the current culture, and its slashes are replaced because file
        ' names cannot contain them.
        Dim Tdy As String = CStr(Today)
        Tdy = Tdy.Replace("/", "_")

        If Not System.IO.Directory.Exists(DirTherapyName) Then System.IO.Directory.CreateDirectory(DirTherapyName)


        Dim FlTxt As String
        Dim Header As String
        Dim Ext As String = ""
        Dim DefaultFlName As String

        FlTxt = ""
        Ext = ".txt"

        If W_AppLang = 1 Then
            Header = TxtLName.Text & "  " & TxtFName.Text & vbCrLf & "Επίσκεψη " & TxtDate.Text
        Else
            Header = TxtLName.Text & "  " & TxtFName.Text & vbCrLf & "Visit " & TxtDate.Text
        End If

        ' Both names empty gives the default file name "MyName_" followed by the date and ".txt".
        If W_FName = "" And W_LName = "" Then
            DefaultFlName = "MyName"

        Else
            DefaultFlName = W_FName & "_" & W_LName

        End If
        SaveFileDialog1.FileName = DefaultFlName & "_" & Tdy & Ext

        If StrOutFl = "" Then
            SaveFileDialog1.InitialDirectory = DirTherapyName
        Else
            SaveFileDialog1.InitialDirectory = StrOutFl
        End If

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FlTxt = SaveFileDialog1.FileName

            ' Writing to an existing path replaces its contents.
            Dim MyWriter1 As New System.IO.StreamWriter(FlTxt)
            MyWriter1.WriteLine(Header)
            ' WriteLine(vbCrLf) writes the break and then a line ending, so each call leaves a
            ' blank line.
            MyWriter1.WriteLine(vbCrLf)
            MyWriter1.WriteLine(vbCrLf)
            If W_AppLang = 1 Then
                MyWriter1.WriteLine("ΣΥΜΠΤΩΜΑΤΑ" & vbCrLf)
            Else
                MyWriter1.WriteLine("SYMPTOMS" & vbCrLf)
            End If


            For ctr = 0 To LstSymptoms.Items.Count - 1
                TmpStr = LstSymptoms.Items.Item(ctr)
                MyWriter1.WriteLine(TmpStr)
            Next
            MyWriter1.WriteLine(vbCrLf)
            MyWriter1.WriteLine(vbCrLf)
            If W_AppLang = 1 Then
                MyWriter1.WriteLine("ΑΓΩΓΗ" & vbCrLf)
            Else
                MyWriter1.WriteLine("TREATMENS" & vbCrLf)
            End If

            For ctr = 0 To LstPrescription.Items.Count - 1
                TmpStr = LstPrescription.Items.Item(ctr)
                MyWriter1.WriteLine(TmpStr)
            Next
            MyWriter1.WriteLine(vbCrLf)
            MyWriter1.WriteLine(vbCrLf)
            If W_AppLang = 1 Then
                MyWriter1.WriteLine("ΣΧΟΛΙΑ" & vbCrLf)
            Else
                MyWriter1.WriteLine("COMMENTS" & vbCrLf)
            End If

            MyWriter1.WriteLine(TxtSxolio.Text)

            MyWriter1.Close()
        End If
        Return FlTxt
    End Function
    ''' <summary>
    ''' Picking a visit loads it and sets UpDateIndex, so a later save runs an update even if
    ''' nothing was changed.
    ''' </summary>
    Private Sub LstVisits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstVisits.SelectedIndexChanged
        SelctdVisit = LstVisits.SelectedItem
        TxtDate.Text = SelctdVisit.Val
        Fill_AVisit()
        UpDateIndex = True
        BtnUpDt.Enabled = True
    End Sub
    Private Sub BtnUpDt_Click(sender As Object, e As EventArgs) Handles BtnUpDt.Click
        ' An empty date means no visit is shown, so there is nothing to save.
        If TxtDate.Text = "" Then
            MessageBox.Show(RM.GetString("VsMb02"), RM.GetString("Visits00"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        BtnUpDt.Enabled = False
        Update_Visit()
    End Sub
    Public Function Update_Visit() As Boolean

        ' Insert mode is checked first. Edits made during an insert leave UpDateIndex False, so
        ' one save inserts a single row. A save that is declined or fails keeps the form as it is.
        If InsIndex Then
            If Not InsertEpiskepsi() Then Return False
            ' Reloading selects the newest visit, which is the row just inserted, and marks it as
            ' updating. The flags are reset after the reload for that reason.
            Fill_LstVisits()
            InsIndex = False
            UpDateIndex = False
            BtnIns.Enabled = True
        ElseIf UpDateIndex Then
            If Not UpDateVisit() Then Return False
            Fill_LstVisits()
            UpDateIndex = False
        End If
        Return True
    End Function
    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click

        Dim prmt As String = RM.GetString("VsMb03_a") & vbCrLf
        prmt &= RM.GetString("VsMb03_b")

        Dim MbRslt As DialogResult
        ' The prompt appears only with a pending insert or edit. Otherwise MbRslt keeps its
        ' default value, which is not No, and the form closes.
        If InsIndex Or UpDateIndex Then
            MbRslt = MessageBox.Show(prmt, RM.GetString("Visits00"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        End If
        If MbRslt = DialogResult.No Then
            Exit Sub
        End If
        Me.Close()
    End Sub
    Private Sub BtnSxolia_Click(sender As Object, e As EventArgs) Handles BtnSxolia.Click
        ' Quotes are swapped for the "΄" character both before and after the modal TextWriter
        ' dialog, which exchanges the text through W_TxtWriter.
        W_TxtWriter = TxtSxolio.Text.Replace("'", "΄")
        cur = New TextWriter
        cur.ShowDialog()
        TxtSxolio.Text = W_TxtWriter.Replace("'", "΄")
        TxtSxolio.Text = Remove(TxtSxolio.Text)
        BtnUpDt.Enabled = True
        BtnIns.Enabled = False
        ' Editing the comment counts as a change: it enables saving, blocks starting another new
        ' visit, and marks an update unless insert mode is on.
        If Not InsIndex Then UpDateIndex = True
    End Sub
    Private Sub BtnIns_Click(sender As Object, e As EventArgs) Handles BtnIns.Click

        ' BtnIns stays disabled until a successful insert in Update_Visit or BtnCnsl enables it
        ' again.
        BtnIns.Enabled = False
        NewVisit()
        BtnUpDt.Enabled = True


    End Sub
    ''' <summary>
    ''' Starts a new unsaved visit stamped with today's date and a time such as "3:05 PM". It clears
    ''' the lists and comment and switches to insert mode.
    ''' </summary>
    Public Function NewVisit() As Boolean
        Dat = Today
        Tim = TimeOfDay.ToString("h:mm tt")
        TxtDate.Text = Dat & " " & Tim
        LstSymptoms.Items.Clear()
        LstPrescription.Items.Clear()
        TxtSxolio.Text = ""
        InsIndex = True
        UpDateIndex = False
        Return True
    End Function
    Private Sub BtnAddSmptm_Click(sender As Object, e As EventArgs) Handles BtnAddSmptm.Click

        ' An empty source list shows a message and leaves the visit unchanged.
        If W_LstSymptms.Items.Count < 1 Then
            MessageBox.Show(RM.GetString("VsMb04"), RM.GetString("Visits00"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        AddSymptoms()
        TxtCntSmpt.Text = LstSymptoms.Items.Count

        BtnUpDt.Enabled = True
        BtnIns.Enabled = False
        ' Outside insert mode, an added symptom marks the stored visit as edited. During an
        ' insert, InsIndex alone decides the save.
        If Not InsIndex Then UpDateIndex = True


    End Sub
    Private Sub BtnAddPrsc_Click(sender As Object, e As EventArgs) Handles BtnAddPrsc.Click

        If W_LstPrescription.Items.Count < 1 Then
            MessageBox.Show(RM.GetString("VsMb05"), RM.GetString("Visits00"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        AddPrescription()
        TxtCntPrsc.Text = LstPrescription.Items.Count

        BtnUpDt.Enabled = True
        BtnIns.Enabled = False
        If Not InsIndex Then UpDateIndex = True


    End Sub
    Private Sub BtnSubSmptm_Click(sender As Object, e As EventArgs) Handles BtnSubSmptm.Click

        ' Removes the selected symptom and refreshes its counter.
        If LstSymptoms.Items.Count > 0 Then LstSymptoms.Items.Remove(LstSymptoms.SelectedItem)
        TxtCntSmpt.Text = LstSymptoms.Items.Count

        BtnUpDt.Enabled = True
        BtnIns.Enabled = False
        If Not InsIndex Then UpDateIndex = True

    End Sub
    Private Sub BtnSubPrsc_Click(sender As Object, e As EventArgs) Handles BtnSubPrsc.Click

        If LstPrescription.Items.Count > 0 Then LstPrescription.Items.Remove(LstPrescription.SelectedItem)
        TxtCntPrsc.Text = LstPrescription.Items.Count

        BtnUpDt.Enabled = True
        BtnIns.Enabled = False
        If Not InsIndex Then UpDateIndex = True


    End Sub
    ''' <summary>
    ''' Discards unsaved edits by reloading the visits from the database, which reselects the newest
    ''' one. It then resets both flags and the buttons.
    ''' </summary>
    Private Sub BtnCnsl_Click(sender As Object, e As EventArgs) Handles BtnCnsl.Click

        Me.Cursor = Cursors.WaitCursor
        Fill_LstVisits()
        Me.Cursor = Cursors.Arrow
        BtnDel.Enabled = True
        BtnUpDt.Enabled = False
        BtnIns.Enabled = True
        ' The flags are reset after the reload because the reload marks the selected visit as
        ' updating.
        InsIndex = False
        UpDateIndex = False

    End Sub
    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles BtnDel.Click

        Dim MbRslt As MsgBoxResult
        ' A new visit is not stored yet, so there is no visit to delete.
        If TxtDate.Text = "" Or InsIndex Then
            MessageBox.Show(RM.GetString("VsMb06"), RM.GetString("Visits00"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The confirmation shows the date of the visit to be deleted.
        MbRslt = MessageBox.Show(RM.GetString("VsMb07") & vbCrLf & TxtDate.Text & " ;", RM.GetString("Visits00"), MessageBoxButtons.YesNo, MessageBoxIcon.Error)
        If MbRslt = MsgBoxResult.No Then Exit Sub

        DltVisit()
        Fill_LstVisits()

        ' The reload selected a visit and set UpDateIndex, so it is cleared to leave no pending
        ' edit.
        UpDateIndex = False
    End Sub
    ''' <summary>
    ''' Brings the counter boxes in line with the lists after a visit is stored or removed.
    ''' </summary>
    Private Sub IncChngbx()
        TxtCntSmpt.Text = LstSymptoms.Items.Count
        TxtCntPrsc.Text = LstPrescription.Items.Count
    End Sub
    Private Sub BtnStorVisit_Click(sender As Object, e As EventArgs) Handles BtnStorVisit.Click

        ' The button stays disabled while the save and the export run, so a second click cannot
        ' start another save.
        BtnStorVisit.Enabled = False
        Update_Visit()
        ' Exports what the form shows after the save attempt, whether or not the save succeeded;
        ' a declined or failed save leaves the entered visit shown.
        WriteTherapy("")
        BtnStorVisit.Enabled = True
    End Sub
End Class
