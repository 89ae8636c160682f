''' <summary>
''' Keeps a table of patients in SQLite (PData, with visits in PVisits): lists them by last name,
''' shows one record for editing, and inserts, updates or deletes records. Field values pass between
''' the controls and module-level W_ variables through GetValues and SetValues, and the SQL methods
''' read those variables, so GetValues must run before any write. Two flags decide what BtnUpDt
''' does. InsIndex is set by BtnIns or by typing a first letter into an empty last name, and makes
''' it insert. UpDateIndex is set by every edit handler, and makes it update CurrentPerson. The
''' database methods share SQLconnect, opening it for their own statements and closing it on their
''' normal and error exits, and the form can open one FrmVisits window for the current patient.
''' </summary>
Public Class FrmPersons
    ''' <summary>
    ''' Set by every edit handler. BtnUpDt_Click updates only when this is true and InsIndex is
    ''' false. It is cleared after a successful update or a delete. Because SetValues changes combo
    ''' and radio selections, loading a record can also set it, which is why
    ''' LstPersons_SelectedIndexChanged disables BtnUpDt again afterwards.
    ''' </summary>
    Private UpDateIndex As Boolean
    ''' <summary>
    ''' True while a new patient is being typed in. It makes BtnUpDt insert instead of update, and
    ''' it stops a list selection from loading a record over the typed fields.
    ''' </summary>
    Private InsIndex As Boolean
    Private CmpEponimia_Currency As Integer
    ''' <summary>
    ''' Shared by every database method. Its connection string is only set in FrmPersons_Load, so no
    ''' query can run before the form has loaded.
    ''' </summary>
    Private SQLconnect As New SQLite.SQLiteConnection
    Private SQLiteCommand As SQLite.SQLiteCommand
    ''' <summary>
    ''' The patient that update and delete act on. It is the list entry last selected, or the record
    ''' just inserted. Id 0 stops both actions with a message.
    ''' </summary>
    Private CurrentPerson As PersonType
    Private CurrentName As String
    ''' <summary>
    ''' Supplies message texts and captions by key, such as "PerMb01" and "Persons00".
    ''' </summary>
    Private RM As New Resources.ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(FrmPersons).Assembly)

    Private Sub FrmPersons_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, whether it comes from BtnExit or from any other path, so W_PERSONS
        ' is reset in all cases.
        W_PERSONS = 0
    End Sub

    Private Sub FrmPersons_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim screenArea As Rectangle = SystemInformation.WorkingArea
        ' Centres the form in the working area, for example a 1920-wide area and a 600-wide form
        ' give Left = 0 + (1920 - 600) / 2 = 660.
        Me.Location = New Point(screenArea.Left + (screenArea.Width - Me.Width) / 2, screenArea.Top + (screenArea.Height - Me.Height) / 2)
        Me.MaximizeBox = False
        DisableCloseButton(Me.Handle)
        Me.MaximizeBox = False
        'Rem Center form on screen
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        'Rem Ena Pali
        Me.KeyPreview = True
        ' Order matters. Years selects index 10 before any month exists, which raises
        ' CmbYear_SelectedIndexChanged. Days then reads a Nothing month as 0 and fills 30 days.
        ' Months then selects "01", which rebuilds the days as 31.
        Years()
        Months()
        Days()
        RBtnMale.Checked = True
        TxtLName.CharacterCasing = CharacterCasing.Upper
        TxtSlct.CharacterCasing = CharacterCasing.Upper
        ' Must follow the three fill calls, because it selects months and days by index and the
        ' year by value in the lists just built.
        SetValues()
        ChkBxEnCrypt.Checked = False
        ChkBxEnCrypt.Visible = False
        SQLconnect.ConnectionString = SqlitePerson
        ' Placed after the checks and selections above, because those raise the edit handlers,
        ' which enable BtnUpDt and mark the form as edited.
        BtnUpDt.Enabled = False
        ' With neither RBtn1 nor RBtn2 checked, Fill_LstPerson lists every patient without a
        ' filter.
        RBtn3.Checked = True
        ' W_AppLang 1 gives the Greek tooltip title; any other value gives the English one.
        If W_AppLang = 1 Then
            ToolTip1.ToolTipTitle = "Ασθενείς"
        Else
            ToolTip1.ToolTipTitle = "Patients"
        End If
    End Sub

    Public Function Years() As Integer
        ' Adds 91 years, newest first, from the current year back 90. In year Y, index 10 holds Y
        ' - 10, which is the default chosen here and in ClearValues.
        For yr As Integer = Now.Year To Now.Year - 90 Step -1
            CmbYear.Items.Add(yr)
        Next
        CmbYear.SelectedIndex = 10
        Return 1
    End Function

    Public Function Months() As Integer
        ' Items are "01" to "12", so index i is month i + 1. The index, not the text, is what gets
        ' stored as MMidx.
        For m As Long = 1 To 12
            Dim ShowM As String
            ShowM = m.ToString().PadLeft(2, "0")
            CmbMonth.Items.Add(ShowM)
        Next
        CmbMonth.SelectedIndex = 0
        Return 1
    End Function

    Public Function Days() As Integer
        Dim DayMonth As Integer
        Dim Mm As Integer
        ' The selected item is a string such as "02", converted here to 2. With no item selected
        ' it becomes 0, which falls to Case Else.
        Mm = CmbMonth.SelectedItem
        Dim ShowDays As String
        Dim Yy As Integer
        Yy = CmbYear.SelectedItem
        ' Rebuilding the list and selecting index 0 below means any month or year change resets
        ' the day to "01". Callers that restore a day must set it after the month.
        CmbDate.Items.Clear()
        Select Case Mm
            Case 1, 3, 5, 7, 8, 10, 12
                DayMonth = 31
            Case 2
                ' Any year divisible by 4 gets 29 February days, for example 2024 gives 29 and
                ' 2023 gives 28.
                If Yy Mod 4 = 0 Then
                    DayMonth = 29
                Else
                    DayMonth = 28
                End If
            Case Else
                DayMonth = 30
        End Select

        For dayMn As Integer = 1 To DayMonth
            ShowDays = dayMn.ToString().PadLeft(2, "0")
            CmbDate.Items.Add(ShowDays)
        Next
        CmbDate.SelectedIndex = 0
        Return 1
    End Function

    Public Function CheckFields() As Integer
        ' Counts the empty fields among the last name, first name, height and weight. For example,
        ' an empty first name and an empty weight return 2. BtnExit_Click treats any value above 0
        ' as a reason to ask before closing.
        Dim b As Integer
        If TxtLName.Text = "" Then
            b = b + 1
        End If
        If TxtFName.Text = "" Then
            b = b + 1
        End If
        If TxtHght.Text = "" Then
            b = b + 1
        End If
        If TxtWeight.Text = "" Then
            b = b + 1
        End If
        Return b
    End Function

    'Values from form to vars in Global
    Public Function GetValues() As Integer
        ' InsertPerson and UpDatePerson build their SQL from these W_ variables rather than from
        ' the controls, except the comment, which they read straight from TxtSxolio.
        W_LName = TxtLName.Text
        W_FName = TxtFName.Text
        W_Hght = TxtHght.Text
        W_Weight = TxtWeight.Text
        W_YY = CmbYear.Text
        W_YIdx = CmbYear.SelectedIndex
        W_MM = CmbMonth.Text
        W_MIdx = CmbMonth.SelectedIndex
        W_DD = CmbDate.Text
        W_DIdx = CmbDate.SelectedIndex
        ' Sex is stored as 1 when the male button is checked and 0 otherwise.
        If RBtnMale.Checked Then
            W_Sex = 1
        Else
            W_Sex = 0
        End If
        W_Sxolio = TxtSxolio.Text
        Return 1
    End Function

    'Values from Global to form
    Public Function SetValues() As Integer
        TxtLName.Text = W_LName
        TxtFName.Text = W_FName
        TxtHght.Text = W_Hght
        TxtWeight.Text = W_Weight
        ' The year is matched by value, not by W_YIdx, because the list starts at the current
        ' year, so a given year sits at a different index from year to year. If no item matches,
        ' the current selection stays.
        For i = 0 To CmbYear.Items.Count - 1
            If CmbYear.Items(i) = W_YY Then
                CmbYear.SelectedIndex = i
                Exit For
            End If
        Next
        ' The year and month must be set before the day. Each of those changes rebuilds CmbDate
        ' and resets it to index 0, which would overwrite W_DIdx if it were set first.
        CmbMonth.SelectedIndex = W_MIdx
        CmbDate.SelectedIndex = W_DIdx
        If W_Sex = 1 Then
            RBtnMale.Checked = True
        Else
            RBtnFeMale.Checked = True
        End If
        ' The last-update field is only shown. GetValues never reads it back.
        TxtLastUpdate.Text = W_LastUpdate
        TxtSxolio.Text = W_Sxolio
        Return 1
    End Function

    Public Function ClearValues() As Integer
        TxtLName.Text = ""
        W_LName = ""
        ' W_PersonId 0 marks "no saved patient", which BtnExit_Click and BtnVisits_Click refuse to
        ' work with.
        W_PersonId = 0
        TxtFName.Text = ""
        W_FName = ""
        ' Defaults are height "160", weight "70", year index 10, and the first month and day. The
        ' sex buttons and the eye and hair colour values are left as they were.
        TxtHght.Text = "160"
        W_Hght = "160"
        TxtWeight.Text = "70"
        W_Weight = "70"
        CmbYear.SelectedIndex = 10
        W_YIdx = 10
        CmbMonth.SelectedIndex = 0
        W_MIdx = 0
        CmbDate.SelectedIndex = 0
        W_DIdx = 0
        TxtLastUpdate.Text = ""
        W_LastUpdate = ""
        W_Sxolio = ""
        TxtSxolio.Text = ""
        Return 1
    End Function

    'Return true  if OK
    Private Function InsertPerson() As Boolean
        Dim n As Long
        Dim SQLiteCommand1 As New SQLite.SQLiteCommand
        Dim cmd As New SQLite.SQLiteCommand 'Command for SQL
        Dim Modalities As String
        Dim Datetxt As String
        Dim Result As Boolean = False
        Dim StrSQLiteCom As String

        ' Any runtime error below jumps to ErrInsertPerson, which shows the error number and text,
        ' closes the connection and returns False.
        On Error GoTo ErrInsertPerson

        SQLconnect.Open()
        Dim myReader As SQLite.SQLiteDataReader
        'Uses only once a time in first transaction
        StrSQLiteCom = "PRAGMA journal_mode = TRUNCATE"
        cmd.Connection = SQLconnect
        cmd.CommandText = StrSQLiteCom
        cmd.ExecuteNonQuery()

        ' The new id is the largest PDid plus one, for example 57 becomes 58. On an empty table
        ' MAX gives NULL, CheckDBNull yields "N/A", n stays 0, and the first id is 1.
        StrSQLiteCom = "SELECT MAX(PDid) FROM PData"
        SQLiteCommand1.CommandText = StrSQLiteCom
        SQLiteCommand1.Connection = SQLconnect
        myReader = SQLiteCommand1.ExecuteReader

        While myReader.Read
            If CheckDBNull(myReader(0), enumObjectType.StrType) = "N/A" Then
                n = 0
            Else
                n = CheckDBNull(myReader(0), enumObjectType.StrType)
            End If
        End While

        n = n + 1
        myReader.Close()

        ' Checked after the connection is open, so this exit goes through EndInsertPerson, which
        ' closes the connection and returns False without inserting.
        If TxtLName.Text = "" Then
            MessageBox.Show(RM.GetString("PerMb01"), RM.GetString("Persons00"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo EndInsertPerson
        End If

        GetValues()

        Modalities = ""
        ' An empty first name is stored as "N/A". This also changes W_FName, which stays changed
        ' after the call.
        If W_FName = "" Then
            W_FName = "N/A"
        End If
        ' Every item is followed by "__", so items A and B give "A__B__", and an empty list gives
        ' "".
        For i = 0 To W_Modalities.Items.Count - 1 Step 1
            Modalities = Modalities + W_Modalities.Items(i).ToString & "__"
        Next

        'Formating Dates

        Datetxt = DateTime.Today.ToString("yyyy-MM-dd")

        'Construct insert query
        'Used to execute
        StrSQLiteCom = "INSERT INTO PData  (PDid, LName,  FName, Sex, Hght, Weight, YY, "
        StrSQLiteCom = StrSQLiteCom & "MMidx, DDidx, sxolio, EyeClrIdx, HairClrIdx, DateCrt, DateUpdt, Modalities) "
        StrSQLiteCom = StrSQLiteCom & "VALUES (" & n & ", @LName, "
        StrSQLiteCom = StrSQLiteCom & " @FName ,"
        StrSQLiteCom = StrSQLiteCom & " " & W_Sex & " ,"
        StrSQLiteCom = StrSQLiteCom & " @Hght ,"
        StrSQLiteCom = StrSQLiteCom & " @Weight ,"
        StrSQLiteCom = StrSQLiteCom & " @YY ,"
        StrSQLiteCom = StrSQLiteCom & " " & W_MIdx & " ,"
        StrSQLiteCom = StrSQLiteCom & " " & W_DIdx & " ,"
        StrSQLiteCom = StrSQLiteCom & " @sxolio ,"
        StrSQLiteCom = StrSQLiteCom & " '" & W_EyeClrIdx & "' ,"
        StrSQLiteCom = StrSQLiteCom & " '" & W_HairClrIdx & "' ,"
        StrSQLiteCom = StrSQLiteCom & " '" & Datetxt & "' ,"
        StrSQLiteCom = StrSQLiteCom & " '" & Datetxt & "' ,"
        StrSQLiteCom = StrSQLiteCom & " @Modalities )"

        cmd.Connection = SQLconnect
        cmd.CommandText = StrSQLiteCom
        cmd.Parameters.AddWithValue("@LName", W_LName)
        cmd.Parameters.AddWithValue("@FName", W_FName)
        cmd.Parameters.AddWithValue("@Hght", W_Hght)
        cmd.Parameters.AddWithValue("@Weight", W_Weight)
        cmd.Parameters.AddWithValue("@YY", W_YY)
        cmd.Parameters.AddWithValue("@sxolio", TxtSxolio.Text)
        cmd.Parameters.AddWithValue("@Modalities", Modalities)
        cmd.ExecuteNonQuery()

        ' Set only after the insert succeeds. BtnUpDt_Click builds the new CurrentPerson from it.
        W_PersonId = n
        Result = True
        GoTo EndInsertPerson
ErrInsertPerson:
        MessageBox.Show(Err.Number & "  " & Err.Description, RM.GetString("Persons00"))
        SQLconnect.Close()
        Return Result
EndInsertPerson:
        SQLconnect.Close()
        Return Result
    End Function
    'Update Person
    'id -> Id of record

    Private Function UpDatePerson(ByVal Id As Integer) As Boolean
        Dim SQLiteCommand1 As New SQLite.SQLiteCommand
        Dim Modalities As String
        On Error GoTo ErrUpDatePerson
        Dim qstr As String
        Dim Result As Boolean = False
        ' GetValues runs before the last-name check. A rejected update still leaves the form
        ' values in the W_ variables.
        GetValues()

        Modalities = ""
        If W_FName = "" Then
            W_FName = "N/A"
        End If
        For i = 0 To W_Modalities.Items.Count - 1 Step 1
            Modalities = Modalities + W_Modalities.Items(i).ToString & "__"
        Next
        ' This check comes before the connection is opened, so an empty last name returns False
        ' without touching the database.
        If TxtLName.Text = "" Then
            MessageBox.Show(RM.GetString("PerMb01"), RM.GetString("Persons00"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo EndUpDatePerson
        End If

        SQLconnect.Open()
        'Uses only once a time in first transaction
        qstr = "PRAGMA journal_mode = TRUNCATE"

        SQLiteCommand1.Connection = SQLconnect
        SQLiteCommand1.CommandText = qstr
        SQLiteCommand1.ExecuteNonQuery()
        ' DateCrt and DateUpdt are not in the SET list, so an update leaves both stored dates
        ' unchanged.
        qstr = "UPDATE PData SET "
        qstr = qstr & " LName=@LName ,"
        qstr = qstr & "FName= @FName ,"
        qstr = qstr & "Sex= " & W_Sex & " ,"
        qstr = qstr & "Hght= @Hght ,"
        qstr = qstr & "Weight= @Weight ,"
        qstr = qstr & "YY= @YY ,"
        qstr = qstr & "MMidx= " & W_MIdx & " ,"
        qstr = qstr & "DDidx= " & W_DIdx & " ,"
        qstr = qstr & "sxolio= @sxolio ,"
        qstr = qstr & "EyeClrIdx= '" & W_EyeClrIdx & "' ,"
        qstr = qstr & "HairClrIdx= '" & W_HairClrIdx & "' ,"
        qstr = qstr & "Modalities= @Modalities "
        qstr = qstr & " WHERE PDid=" & Id
        SQLiteCommand1.CommandText = qstr
        SQLiteCommand1.Parameters.AddWithValue("@LName", W_LName)
        SQLiteCommand1.Parameters.AddWithValue("@FName", W_FName)
        SQLiteCommand1.Parameters.AddWithValue("@Hght", W_Hght)
        SQLiteCommand1.Parameters.AddWithValue("@Weight", W_Weight)
        SQLiteCommand1.Parameters.AddWithValue("@YY", W_YY)
        SQLiteCommand1.Parameters.AddWithValue("@sxolio", TxtSxolio.Text)
        SQLiteCommand1.Parameters.AddWithValue("@Modalities", Modalities)
        SQLiteCommand1.ExecuteNonQuery()
        Result = True
        GoTo EndUpDatePerson
ErrUpDatePerson:

        'A serious Error here
        MessageBox.Show(Err.Number & "  " & Err.Description)
        SQLconnect.Close()
        Return Result
EndUpDatePerson:
        SQLconnect.Close()
        Return Result
    End Function
    'Delete Person
    'Return True  if ok
    Public Function DeletePerson(ByVal Id As Integer) As Boolean
        Dim SQLiteCommand1 As New SQLite.SQLiteCommand

        ' On an error the function leaves through Exit Function without assigning a result, so it
        ' returns False. Success is signalled by assigning True to the function name.
        On Error GoTo ErrDeletePerson

        SQLconnect.Open()
        SQLiteCommand1.Connection = SQLconnect
        ' The patient row is removed first, then every PVisits row whose PersonId matches.
        Dim strDel As String = "DELETE FROM PData WHERE PDid=" & Id

        SQLiteCommand1.CommandText = strDel
        SQLiteCommand1.ExecuteNonQuery()

        strDel = "DELETE FROM PVisits WHERE PersonId=" & Id

        SQLiteCommand1.CommandText = strDel
        SQLiteCommand1.ExecuteNonQuery()

        DeletePerson = True
        GoTo EndDeletePerson
ErrDeletePerson:
        MessageBox.Show(Err.Number & "  " & Err.Description)
        'A serious fault here
        SQLconnect.Close()
        Exit Function
EndDeletePerson:
        SQLconnect.Close()
    End Function
    'Fill only List with persons
    Private Sub Fill_LstPerson(ByVal Onoma As String)
        Dim SQLiteCommand1 As New SQLite.SQLiteCommand
        Dim PersonIdint As Integer
        Dim LNameTxt, FNameTxt, StrSQLiteCom As String
        Dim myReader As SQLite.SQLiteDataReader

        ' RBtn1 matches last names that start with the text, for example "PAP" becomes "PAP%".
        ' RBtn2 matches the text anywhere ("%PAP%"). Otherwise every row is listed. TxtSlct and
        ' TxtLName both force upper case, so the typed text and the stored names agree in case.
        If RBtn1.Checked Then
            ' An empty search in the two filter modes shows a message and leaves the current list
            ' untouched, before any connection is opened.
            If Onoma.Length < 1 Then
                MessageBox.Show(RM.GetString("PerMb02"), RM.GetString("Persons00"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            StrSQLiteCom = "SELECT PDid, LName, FName FROM PData WHERE LName LIKE @Onoma ORDER BY LName"
            SQLiteCommand1.Parameters.AddWithValue("@Onoma", Onoma & "%")
        ElseIf RBtn2.Checked Then
            If Onoma.Length < 1 Then
                MessageBox.Show(RM.GetString("PerMb02"), RM.GetString("Persons00"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            StrSQLiteCom = "SELECT PDid, LName, FName FROM PData WHERE LName LIKE @Onoma ORDER BY LName"
            SQLiteCommand1.Parameters.AddWithValue("@Onoma", "%" & Onoma & "%")
        Else
            StrSQLiteCom = "SELECT PDid, LName, FName FROM PData ORDER BY LName"
        End If
        SQLconnect.Open()

        SQLiteCommand1.CommandText = StrSQLiteCom
        SQLiteCommand1.Connection = SQLconnect
        ' Cleared before the read, so a search with no matches leaves an empty list and a count of
        ' 0.
        LstPersons.Items.Clear()
        'Read all table
        myReader = SQLiteCommand1.ExecuteReader
        While myReader.Read

            LNameTxt = CheckDBNull(myReader("LName"), enumObjectType.StrType)
            FNameTxt = CheckDBNull(myReader("FName"), enumObjectType.StrType)
            PersonIdint = CheckDBNull(myReader("PDid"), enumObjectType.StrType)
            LstPersons.Items.Add(New PersonType(PersonIdint, FNameTxt, LNameTxt))
        End While
        myReader.Close()
        SQLconnect.Close()
        If LstPersons.Items.Count > 0 Then
            ' Selecting the first entry raises LstPersons_SelectedIndexChanged, which loads that
            ' patient into the form unless an insert is in progress.
            LstPersons.SelectedIndex = 0
        End If
        TxtCnt.Text = LstPersons.Items.Count
    End Sub
    'Load Person
    Private Sub Load_Form_Persons()
        Dim SQLiteCommand1 As New SQLite.SQLiteCommand
        Dim n As Long
        Dim StrSQLiteCom As String
        Dim myReader As SQLite.SQLiteDataReader
        StrSQLiteCom = ""
        ' Needs a selected list entry. The record is fetched by that entry's id.
        Dim temp As PersonType = LstPersons.SelectedItem
        n = temp.id
        StrSQLiteCom = "SELECT * FROM PData WHERE PDid=" & n
        SQLconnect.Open()
        SQLiteCommand1.CommandText = StrSQLiteCom
        SQLiteCommand1.Connection = SQLconnect
        myReader = SQLiteCommand1.ExecuteReader
        ' ClearValues followed by SetValues blanks both the controls and the W_ variables before
        ' the stored values are read.
        ClearValues()
        SetValues()
        W_PersonId = n
        W_LName = ""
        W_FName = ""
        W_Hght = "160"
        W_Weight = "70"
        myReader.Read()
        W_LName = CheckDBNull(myReader("LName"), enumObjectType.StrType)
        W_FName = CheckDBNull(myReader("FName"), enumObjectType.StrType)
        W_Hght = CheckDBNull(myReader("Hght"), enumObjectType.StrType)
        W_Weight = CheckDBNull(myReader("Weight"), enumObjectType.StrType)
        W_YY = CheckDBNull(myReader("YY"), enumObjectType.StrType)
        W_MIdx = CheckDBNull(myReader("MMidx"), enumObjectType.StrType)
        W_DIdx = CheckDBNull(myReader("DDidx"), enumObjectType.StrType)
        W_Sex = CheckDBNull(myReader("Sex"), enumObjectType.StrType)
        W_EyeClrIdx = CheckDBNull(myReader("EyeClrIdx"), enumObjectType.StrType)
        W_HairClrIdx = CheckDBNull(myReader("HairClrIdx"), enumObjectType.StrType)
        W_LastUpdate = CheckDBNull(myReader("DateUpdt"), enumObjectType.StrType)
        W_Sxolio = CheckDBNull(myReader("sxolio"), enumObjectType.StrType)
        ' A second SetValues pushes the values just read into the controls, in the year, month,
        ' day order that CmbDate needs.
        SetValues()
        myReader.Close()
        SQLconnect.Close()
    End Sub


    Private Sub CmbMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbMonth.SelectedIndexChanged
        ' A month change rebuilds the day list, which resets the day to "01", and counts as an
        ' edit. Delete is disabled while the edit is pending.
        Days()
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
    End Sub

    Private Sub CmbYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbYear.SelectedIndexChanged
        ' A year change also rebuilds the days, so switching between leap and non-leap years
        ' updates the February length.
        Days()
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
    End Sub

    Private Sub TxtWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWeight.KeyPress
        Dim keyentry As String = "0123456789" & ControlChars.Back
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
        ' Only digits and backspace reach the box. The edit is flagged even when a key is
        ' rejected.
        If keyentry.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub TxtHght_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHght.KeyPress
        ' Uses the same digits-and-backspace filter as TxtWeight.
        Dim keyentry As String = "0123456789" & ControlChars.Back
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
        If keyentry.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub TxtFName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFName.KeyPress
        ' Any key, accepted or not, marks the record as edited.
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
    End Sub

    Private Sub TxtLName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLName.KeyPress
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
    End Sub

    Private Sub TxtLName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLName.KeyUp
        ' Typing a single character into the last name while not inserting starts a new patient.
        ' For example, typing "K" into an empty box clears the form, puts "K" back, moves the
        ' caret to the end and turns on insert mode. This also happens when editing an existing
        ' name leaves one character.
        If TxtLName.TextLength = 1 And InsIndex = False Then
            BtnDel.Enabled = False
            Dim strtmp As String = TxtLName.Text
            ClearValues()
            TxtLName.Text = strtmp
            TxtLName.SelectionStart = TxtLName.Text.Length + 1
            InsIndex = True
            BtnUpDt.Enabled = True
            BtnIns.Enabled = False
        End If
    End Sub

    Private Sub LstPersons_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstPersons.SelectedIndexChanged
        ' The index is -1 while the list is being cleared, and that case is ignored.
        If LstPersons.SelectedIndex >= 0 Then
            CurrentPerson = LstPersons.SelectedItem
            ' Updated even during an insert. The typed fields are kept, and only InsIndex false
            ' allows the reload.
            W_PersonId = CurrentPerson.id
            If InsIndex = False Then
                Load_Form_Persons()
                BtnUpDt.Enabled = False
                BtnDel.Enabled = True
            End If
            If W_VISITS > 0 Then
                ' Any open FrmVisits is closed, so no visits window stays open for a different
                ' patient. The loop runs backwards because closing removes the form from
                ' OpenForms, which would shift the higher indices.
                For j As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                    If Application.OpenForms(j).Name = "FrmVisits" Then
                        Application.OpenForms(j).Close()
                    End If
                Next
                W_VISITS = 0
            End If
        End If
    End Sub

    Private Sub CmbDate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDate.SelectedIndexChanged
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
    End Sub

    Private Sub CmbEyeClr_SelectedIndexChanged(sender As Object, e As EventArgs)
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False

    End Sub

    Private Sub TxtSxolio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSxolio.TextChanged
        ' This also fires when SetValues or ClearValues write the text, not only when the user
        ' types.
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
    End Sub

    Private Sub RBtnFeMale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBtnFeMale.CheckedChanged
        ' Switching sex raises CheckedChanged on both buttons, and each marks the record as
        ' edited.
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
    End Sub

    Private Sub RBtnMale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBtnMale.CheckedChanged
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        ' Exit is refused until a patient has been selected or saved, which makes W_PersonId
        ' non-zero.
        If W_PersonId = 0 Then
            MessageBox.Show(RM.GetString("PerMb03"), RM.GetString("Persons00"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim iResults As Integer
        iResults = CheckFields()
        If iResults > 0 Then
            Dim empdlg As DialogResult
            empdlg = MessageBox.Show(RM.GetString("PerMb04"), RM.GetString("Persons00"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If empdlg = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' Pushes the form's values into the W_ variables before closing. FrmPersons_FormClosing
        ' then resets W_PERSONS.
        GetValues()
        Me.Close()
    End Sub

    Private Sub BtnIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIns.Click
        BtnDel.Enabled = False
        ' Starts insert mode with default values. Only BtnUpDt or BtnCancel leave it.
        ClearValues()
        InsIndex = True
        BtnUpDt.Enabled = True
        BtnIns.Enabled = False
        TxtLName.Select()
    End Sub
    Private Sub BtnSxolia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSxolia.Click
        ' The comment text is passed to the dialog through W_TxtWriter. Single quotes are replaced
        ' with ΄ both before and after editing.
        W_TxtWriter = TxtSxolio.Text.Replace("'", "΄")
        cur = New TextWriter
        cur.ShowDialog()
        TxtSxolio.Text = W_TxtWriter.Replace("'", "΄")
        TxtSxolio.Text = Remove(TxtSxolio.Text)
        UpDateIndex = True
        BtnUpDt.Enabled = True
        BtnDel.Enabled = False
    End Sub


    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Cursor = Cursors.WaitCursor
        Me.Cursor = Cursors.Arrow
        ' Leaves insert mode and restores the buttons, but does not reload the form, so typed
        ' values stay in the controls and UpDateIndex keeps its value.
        BtnDel.Enabled = True
        BtnUpDt.Enabled = False
        BtnIns.Enabled = True
        InsIndex = False
    End Sub

    Private Sub BtnUpDt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpDt.Click
        Me.Cursor = Cursors.WaitCursor
        Dim CurID As Integer
        ' Insert mode takes priority, so an insert never also runs an update in the same click.
        If InsIndex = True Then
            ' The list is not refilled after an insert. The new patient appears only after the
            ' next search.
            If InsertPerson() Then
                InsIndex = False
                ' The new patient is the current one, so a later update or delete is his.
                CurrentPerson = New PersonType(W_PersonId, W_FName, W_LName)
            End If
        ElseIf UpDateIndex = True Then
            If CurrentPerson.id = 0 Then
                MessageBox.Show(RM.GetString("PerMb05_a") & vbCrLf & RM.GetString("PerMb05_b"), RM.GetString("Persons00"), MessageBoxButtons.OK, MessageBoxIcon.Question)
            Else
                If UpDatePerson(CurrentPerson.id) Then
                    Dim temp As PersonType
                    CurID = CurrentPerson.id
                    ' After an update, the list is refilled with the same search and the record is
                    ' reselected by id. Reselecting raises LstPersons_SelectedIndexChanged, which
                    ' reloads the saved values. If the edited name no longer matches the search,
                    ' nothing is reselected.
                    Fill_LstPerson(TxtSlct.Text)
                    For i = 0 To LstPersons.Items.Count - 1
                        temp = LstPersons.Items(i)
                        If temp.id = CurID Then
                            LstPersons.SelectedIndex = i
                            Exit For
                        End If
                    Next
                    UpDateIndex = False
                End If
            End If
        End If
        ' The buttons are reset whether the insert or update succeeded or not.
        BtnDel.Enabled = True
        BtnUpDt.Enabled = False
        BtnIns.Enabled = True
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub BtnEpilogi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEpilogi.Click
        Fill_LstPerson(TxtSlct.Text)
    End Sub

    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        If CurrentPerson.id = 0 Then
            MessageBox.Show(RM.GetString("PerMb06"), RM.GetString("Persons00"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim empdlg As DialogResult
        ' The confirmation message names the patient through CurrentPerson.LstName.
        empdlg = MessageBox.Show(RM.GetString("PerMb07_a") & vbCrLf & RM.GetString("PerMb07_b") & CurrentPerson.LstName, RM.GetString("Persons00"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Me.Cursor = Cursors.WaitCursor
        If empdlg = System.Windows.Forms.DialogResult.Yes Then
            DeletePerson(CurrentPerson.id)
            ' Refilling the list selects and loads its first entry, if there is one, and clears
            ' both edit modes.
            Fill_LstPerson(TxtSlct.Text)
            InsIndex = False
            UpDateIndex = False
        Else
            'Do nothing
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub BtnVisits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnVisits.Click
        ' Visits need a selected or saved patient, shown by a non-zero W_PersonId.
        If W_PersonId = 0 Then
            MessageBox.Show(RM.GetString("PerMb06"), RM.GetString("Persons00"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' W_VISITS above 0 means a visits window already exists. It is activated instead of
        ' opening a second one.
        If W_VISITS > 0 Then
            For j As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                If Application.OpenForms(j).Name = "FrmVisits" Then
                    Application.OpenForms(j).Activate()
                End If
            Next
            Exit Sub
        End If

        ' Set before the window is created, so a second click finds the flag already raised.
        W_VISITS = 1


        CurFrm = New FrmVisits
        CurFrm.MdiParent = OrgAnaLite_Menu
        CurFrm.Show()

        Dim pFrm = CurFrm

        pFrm.MaximizeBox = False
        pFrm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        pFrm.MdiParent = OrgAnaLite_Menu
        pFrm.StartPosition = FormStartPosition.Manual
        ' Places the window at the lower right of the parent's client area. For example, a client
        ' width of 1200, a form 500 wide and a border of 2 give X = 1200 - (500 + 4 + 5) = 691. Y
        ' uses the height with 60 spare.
        Dim X As Int32 = OrgAnaLite_Menu.ClientSize.Width - (pFrm.Width + SystemInformation.Border3DSize.Width * 2 + 5)
        Dim Y As Int32 = OrgAnaLite_Menu.ClientSize.Height - (pFrm.Height + SystemInformation.Border3DSize.Height * 2 + 60)

        pFrm.Location = New Point(X, Y)
        pFrm.Show()
        pFrm = Nothing
        CurFrm.WindowState = FormWindowState.Normal
        Me.LayoutMdi(MdiLayout.Cascade)

    End Sub


End Class
