' A lexicon lookup form that reads English/Greek word pairs from the FindGrk table of a local
' SQLite file and lists them. Load sets the search language from W_AppLang, builds the shared
' connection string and centres the form. BtnSelect goes through SlctOperation, which checks the
' filter text and calls RdLexico to fill LstLexis and the count box. Picking a list entry shows
' its name in the other language, as chosen by the global W_Lang that the two checkboxes keep up
' to date.
Imports System.Resources
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.SqlTypes
Imports System.Text
Imports System.Data
Imports System
Imports System.Data.OleDb
Imports System.Data.SQLite

Partial Public Class FrmLexico
    ''' <summary>
    ''' Scratch record: RdLexico fills it from each row before adding it to LstLexis.
    ''' </summary>
    Private TbLex As TblLexico
    ''' <summary>
    ''' Supplies the message texts used here by key: Lex00 as the caption, and Lex01/Lex02 as the
    ''' empty-filter prompts.
    ''' </summary>
    Private RM As New ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", _
GetType(FrmLexico).Assembly)
    Private Sub FrmLexico_FormClosing(ByVal sender As Object, _
ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Reset on every close, whichever path closed the form.
        W_LEXICO = 0
    End Sub

    Private Sub FrmLexico_Load(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles Me.Load
        Dim XPos As Integer
        Dim YPos As Integer


        ' Setting Checked raises the CheckedChanged handlers, so W_Lang is set to match as well.
        If W_AppLang = 1 Then
            ChkBxGrk.Checked = True
            ChkBxEng.Checked = False
        Else
            ChkBxGrk.Checked = False
            ChkBxEng.Checked = True
        End If

        ' RdLexico reads StdDirSqlite on every query, so this must run before any search.
        W_SqliteFile = Application.StartupPath + "\" + "OrgAn_Lite.db3"
        If W_Encrypt Then
            StdDirSqlite = "Data Source=" + W_SqliteFile + ";New=True;Compress=True;Synchronous=Off;Password=DB_PASSWORD_PLACEHOLDER"
        Else
            StdDirSqlite = "Data Source=" + W_SqliteFile + ";New=True;Compress=True;Synchronous=Off"
        End If

        ' For example, a working area at left 0 and 1280 wide with a 400-wide form gives 0 + 880/2
        ' = 440. The Double result is rounded when stored in the Integer.
        XPos = (SystemInformation.WorkingArea.Left + (SystemInformation.WorkingArea.Width - Me.Width) / 2)
        YPos = (SystemInformation.WorkingArea.Top + (SystemInformation.WorkingArea.Height - Me.Height) / 2)
        Me.Location = New Point(XPos, YPos)
        Me.MaximizeBox = False

        DisableCloseButton(Me.Handle)
        Me.MaximizeBox = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

        ' A search with no other choice lists the whole table.
        RBtnAll.Checked = True

    End Sub

    Public Function RdLexico(ByVal slct As String, _
Optional ByVal str1 As String = "") As Boolean
        Dim SQLcmd As New SQLiteCommand
        Dim Dbconn As New SQLiteConnection
        Dim DbReader As SQLiteDataReader
        Dim intCtr As Integer = 0
        Dim Qstring As String = ""

        LstLexis.Items.Clear()
        TxtMedCnt.Text = ""

        ' The column searched and sorted on is Grk when ChkBxGrk is checked, otherwise Eng. With
        ' str1 "ab", "begn" becomes LIKE 'ab%' (values starting with ab) and "cont1" becomes LIKE
        ' '%ab%' (ab anywhere).
        If ChkBxGrk.Checked Then
            Select Case slct
                Case "all" ' αβγτ 
                    Qstring = "SELECT * FROM FindGrk ORDER BY Grk"
                Case "begn" ' βγ
                    Qstring = "SELECT * FROM FindGrk WHERE Grk LIKE @str1 || '%'" _
                              & " ORDER BY Grk"
                Case "cont1" ' αβγ
                    Qstring = "SELECT * FROM FindGrk WHERE Grk LIKE '%' || @str1 || '%'" _
                              & " ORDER BY Grk"
            End Select
        Else ' Lang = 2
            Select Case slct
                Case "all" ' αβγτ 
                    Qstring = "SELECT * FROM FindGrk ORDER BY Eng"
                Case "begn" ' βγ
                    Qstring = "SELECT * FROM FindGrk WHERE Eng LIKE @str1 || '%'" _
                              & " ORDER BY Eng"
                Case "cont1" ' αβγ
                    Qstring = "SELECT * FROM FindGrk WHERE Eng LIKE '%' || @str1 || '%'" _
                              & " ORDER BY Eng"
            End Select
        End If

        Try
            Dbconn.ConnectionString = StdDirSqlite
            Dbconn.Open()
            SQLcmd.Connection = Dbconn
            SQLcmd.CommandText = Qstring
            ' The parameter is added even for "all", whose query has no @str1; str1 is then "".
            SQLcmd.Parameters.AddWithValue("@str1", str1)
            DbReader = SQLcmd.ExecuteReader()

            Do While DbReader.Read
                ' Both columns pass through CheckDBNull as strings before being stored.
                TbLex.Name_En = CheckDBNull(DbReader.Item("Eng"), enumObjectType.StrType)
                TbLex.Name_Gr = CheckDBNull(DbReader.Item("Grk"), enumObjectType.StrType)
                LstLexis.Items.Add(TbLex)
            Loop

            Dbconn.Close()
            ' If the read fails, the list keeps the rows read so far and the count stays blank,
            ' since it was cleared at the start.
            TxtMedCnt.Text = LstLexis.Items.Count
        Catch ex As Exception
            MessageBox.Show(Err.Number & "  " & Err.Description, RM.GetString("Lex00"))
            Dbconn.Close()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The radio buttons are checked in order All, Begins, Contains. The result is False only when
    ''' a text filter is chosen with blank text.
    ''' </summary>
    Private Function SlctOperation() As Boolean
        Dim slctStr As String

        If RBtnAll.Checked = True Then
            RdLexico("all")
            Return True
        End If
        If RBtnBgn.Checked = True Then
            slctStr = TxtSelect.Text
            ' The empty check is on the trimmed text, so spaces-only text is refused too.
            If slctStr.Trim() = "" Then
                MessageBox.Show(RM.GetString("Lex01"), RM.GetString("Lex00"), _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.Information)
                Return False
            Else
                slctStr = slctStr.Trim()
                RdLexico("begn", slctStr)
                Return True
            End If
        End If
        If RBtnInto.Checked = True Then
            slctStr = TxtSelect.Text
            If slctStr.Trim() = "" Then
                MessageBox.Show(RM.GetString("Lex02"), RM.GetString("Lex00"), _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.Information)
                Return False
            Else
                slctStr = slctStr.Trim()
                RdLexico("cont1", slctStr)
                Return True
            End If
        End If
        Return True
    End Function

    Private Sub LstLexis_SelectedIndexChanged(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles LstLexis.SelectedIndexChanged
        ' With Greek searching (W_Lang 1) the English name is shown, and with English searching
        ' the Greek one.
        Dim Tbl As TblLexico = LstLexis.SelectedItem

        If W_Lang = 1 Then
            TxtLexis.Text = Tbl.GetName_En()
        Else
            TxtLexis.Text = Tbl.GetName_Gr()
        End If

    End Sub

    Private Sub ChkBxGrk_CheckedChanged(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles ChkBxGrk.CheckedChanged
        ' Only checking clears the other box. If both boxes are unchecked, RdLexico uses the Eng
        ' column while W_Lang keeps its last value.
        If ChkBxGrk.Checked Then
            ChkBxEng.Checked = False
            W_Lang = 1
        End If
    End Sub

    Private Sub ChkBxEng_CheckedChanged(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles ChkBxEng.CheckedChanged
        If ChkBxEng.Checked Then
            ChkBxGrk.Checked = False
            W_Lang = 2
        End If
    End Sub

    Private Sub BtnSelect_Click(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles BtnSelect.Click
        ' The query runs on the UI thread, so the wait cursor shows until the list is filled.
        ' SlctOperation's result is not used.
        Cursor = Cursors.WaitCursor
        SlctOperation()
        Cursor = Cursors.Default
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub
    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
