' Lets the user look up documents for a search term from a web service and read one of them.
' BtnFindDocs checks access through ExamDaysExpired, then ShowMessages posts the term and hands
' the XML reply to CreateTitles4RmdyList. That method keeps every entry in the hidden DocsLst and
' the entries whose title starts with the term in BgnDocsList. The writer handler, BtnSelect and
' RdWrter refill the visible LstTitles and LstWrters from those two lists according to RBtnInto.
' BtnRdDoc then posts the chosen title and writer, and CreateDocText shows the returned text.
Imports System.Xml
Imports System.Resources

Public Class FrmRmdyDoc

  ''' <summary>
  ''' One document entry from the server reply; ToString returns DocName, so a ListBox holding these
  ''' shows only the title.
  ''' </summary>
  Public Structure DocsWrtrs
    Public id As String
    Public DocName As String
    Public DocWrtr As String

    Sub New(ByVal _id As String, ByVal _DocName As String, ByVal _DocWrtr As String)
      id = _id
      DocName = _DocName
      DocWrtr = _DocWrtr
    End Sub

    Public Overrides Function ToString() As String
      ToString = DocName
    End Function

    Public Function GetId() As String
      GetId = id
    End Function

    Public Function GetDocName() As String
      GetDocName = DocName
    End Function

    Public Function GetDocWrtr() As String
      GetDocWrtr = DocWrtr
    End Function

  End Structure
#Region "Variables"
  ''' <summary>
  ''' Set by each button handler just before ShowMessages, which copies it to the bridge and
  ''' branches on it.
  ''' </summary>
  Private Action As String
  Private NoDblClk As Boolean
  ''' <summary>
  ''' Never placed on the form; used only as a collection of DocsWrtrs for every entry in the last
  ''' reply.
  ''' </summary>
  Private DocsLst As New ListBox
  ''' <summary>
  ''' Subset of DocsLst whose title started with the upper-cased search text at fetch time; read
  ''' when RBtnInto is not checked.
  ''' </summary>
  Private BgnDocsList As New ListBox
  Private RM As New ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(FrmRmdyDoc).Assembly)
#End Region

  Private Sub FrmRmdyDoc_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    ' Resets the shared W_RMDY_DOCS value to zero on every kind of close, including the closes
    ' made by ExamDaysExpired.
    W_RMDY_DOCS = 0
  End Sub

  Private Sub FrmRmdyDoc_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    NoDblClk = False
    TxtRmdy.Text = W_Rmdy
    TxtSite.Text = W_WebSite
    RBtnInto.Checked = True
    ' W_AppLang 1 selects the Greek tooltip title; any other value gets English.
    If W_AppLang = 1 Then
      ToolTip1.ToolTipTitle = "Ευρετήριο Βιβλιογραφίας"
    Else
      ToolTip1.ToolTipTitle = "Bibliography Index"
    End If
  End Sub

  ''' <summary>
  ''' Returns True after showing a message and closing the form when access is refused, either
  ''' because W_Status is 110 or because W_DaysExpired is set; otherwise returns False with nothing
  ''' shown.
  ''' </summary>
  Public Function ExamDaysExpired() As Boolean
    Dim TheDate As String
    Dim DaysSplit As Integer
    Dim StrngMess As String
    Dim WExpDt() As String
    Dim delimChars() As Char = {"/"c}

    If W_Status = 110 Then
      If W_AppLang = 1 Then
        StrngMess = "Δεν έχετε άδεια πρόσβασης στη βιβλιογραφία." & ControlChars.CrLf
        StrngMess = StrngMess & "Για να αποκτήσετε, επικοινωνήστε με το διαχειριστή" & ControlChars.CrLf
        StrngMess = StrngMess & "email ->  support@mail.example"
      Else
        StrngMess = "You do not have permission to access the bibliography." & ControlChars.CrLf
        StrngMess = StrngMess & "To obtain access permission, contact the administrator" & ControlChars.CrLf
        StrngMess = StrngMess & "email ->  support@mail.example"
      End If
      MessageBox.Show(StrngMess, RM.GetString("Doc00"), MessageBoxButtons.OK)
      Me.Close()
      ExamDaysExpired = True
      Exit Function
    End If

    ' W_ExpDate needs at least two slashes, or index DaysSplit - 2 becomes negative and throws.
    ' The last three pieces are joined in reverse, so "x/y/z" prints as "z/y/x".
    WExpDt = W_ExpDate.Split(delimChars)
    DaysSplit = WExpDt.Length - 1
    ' 0-Day / 1-Month / 2-Year
    TheDate = WExpDt(DaysSplit) & "/" & WExpDt(DaysSplit - 1) & "/" & WExpDt(DaysSplit - 2)
    'Μήνυμα λήξης εγγραφής στη Βάση
    If W_AppLang = 1 Then
      StrngMess = "Η πρόσβαση στη Βιβλιογραφία έληξε την " & TheDate & ControlChars.CrLf
      StrngMess = StrngMess & "Χρειάζεται ανανέωση η συμμετοχή σας στην πρόσβαση σε Βιβλιογραφία!!" & ControlChars.CrLf
      StrngMess = StrngMess & "Επικοινωνήστε με το διαχειριστή" & ControlChars.CrLf
      StrngMess = StrngMess & "email ->  support@mail.example"
    Else
      StrngMess = "Access to the Bibliography expired on " & TheDate & ControlChars.CrLf
      StrngMess = StrngMess & "You need to renew your participation in the Bibliography!" & ControlChars.CrLf
      StrngMess = StrngMess & " Contact the administrator" & ControlChars.CrLf
      StrngMess = StrngMess & "email ->  support@mail.example"
    End If

    ' The expiry message is built on every call but only shown when the shared W_DaysExpired flag
    ' is set.
    If W_DaysExpired Then

      MessageBox.Show(StrngMess, RM.GetString("Doc00"), MessageBoxButtons.OK)
      Me.Close()
      ExamDaysExpired = True
      Exit Function
    End If

    ExamDaysExpired = False
  End Function

  ''' <summary>
  ''' View is appended after "view=", and callers pass text that starts with "&amp;", so a search
  ''' posts "view=&amp;Rmdy=&lt;escaped term&gt;". When Connect returns False, no case shows
  ''' anything and the sub just ends.
  ''' </summary>
  Private Sub ShowMessages(ByVal View As String)

    Dim XMLResponse As String
    Dim WbBrd As New WebBridge
    With WbBrd
      .URL = W_WebSite & "/ReadDocs_jalrolia.php"
      .TblName = "MatMedica"
      .Action = Action
      .PostData = "view=" & View

      ' Only "Titles4Rmdy" and "RdWritersDoc" are assigned to Action in this form; the other cases
      ' connect without using the reply.
      Select Case Action
        Case "papardeles"
          If .Connect() = True Then
            XMLResponse = .XMLResponse
            If XMLResponse.Contains("Successful") Then
              MessageBox.Show(RM.GetString("DocMb01"), RM.GetString("Doc00"), MessageBoxButtons.OK)
            Else
              MessageBox.Show(RM.GetString("DocMb02") & ControlChars.CrLf & XMLResponse, RM.GetString("Doc00"), MessageBoxButtons.OK)
            End If
            Exit Sub
          End If

        Case "RdWrNames"
          If .Connect() Then
            Exit Sub
          End If

        Case "RdTitles"
          If .Connect() Then
            Exit Sub
          End If

        Case "Titles4Rmdy"
          If .Connect() Then
            CreateTitles4RmdyList(.XMLResponse)
            Exit Sub
          End If

        Case "RdDoc", "RdWritersDoc"
          If .Connect() Then
            CreateDocText(.XMLResponse)
            Exit Sub
          End If
      End Select
    End With
  End Sub

  ''' <summary>
  ''' Expects the reply as Messages/Doc elements, each with DocId, DocTitle and DocWrter children; a
  ''' missing child makes SelectSingleNode return Nothing and the InnerText read throws.
  ''' </summary>
  Private Sub CreateTitles4RmdyList(ByVal XMLString As String)

    DocsLst.Items.Clear()
    BgnDocsList.Items.Clear()
    Dim DocWrt As DocsWrtrs
    Dim DocName As String
    Dim id As String
    Dim wrter As String
    Dim RmdyS As String
    Dim DocNode As XmlNode

    ' "0 results" is checked before parsing, since that reply is not the expected XML.
    If XMLString.Contains("0 results") Then
      MessageBox.Show(RM.GetString("RmDoc01"), RM.GetString("Doc00"), MessageBoxButtons.OK)
      Exit Sub
    End If

    Dim doc As XmlDocument = New XmlDocument()
    doc.LoadXml(XMLString)

    Dim nodeList As XmlNodeList = doc.SelectNodes("Messages/Doc")

    For Each DocNode In nodeList
      id = DocNode.SelectSingleNode("DocId").InnerText
      DocName = DocNode.SelectSingleNode("DocTitle").InnerText
      wrter = DocNode.SelectSingleNode("DocWrter").InnerText
      ' DocWrt is a structure, so each Items.Add stores a boxed copy and reusing the one variable
      ' across iterations is harmless.
      With DocWrt
        .id = id
        .DocWrtr = wrter
        .DocName = DocName
      End With
      RmdyS = TxtRmdy.Text.ToUpper
      DocsLst.Items.Add(DocWrt)
      ' StartsWith is case-sensitive, and only the search text is upper-cased, so a title matches
      ' only if its start is stored in upper case.
      If DocName.StartsWith(RmdyS) Then
        BgnDocsList.Items.Add(DocWrt)
      End If
      ' Titles and writers are added once each even when several entries share them.
      If Not LstTitles.Items.Contains(DocName) Then
        LstTitles.Items.Add(DocName)
      End If
      If Not LstWrters.Items.Contains(wrter) Then
        LstWrters.Items.Add(wrter)
      End If
      'Εξετάζει τον αριθμό εγγραφής στη Βάση-1=100, 2=110.
      If W_Status = 100 Then
        ' With W_Status 100 the loop stops as soon as five distinct titles are listed, so later
        ' entries never reach DocsLst.
        If LstTitles.Items.Count >= 5 Then
          MessageBox.Show(RM.GetString("DocMb05"), RM.GetString("Doc00"), MessageBoxButtons.OK)
          Exit For
        End If
      End If
    Next
    ' RdWrter then replaces both visible lists with that one writer's titles, so TxtCount below
    ' counts only those titles.
    Me.RdWrter("EXAMPLEWRITER")
    TxtCount.Text = LstTitles.Items.Count.ToString
  End Sub

  Private Sub CreateDocText(ByVal XMLString As String)

    If XMLString.Contains("0 results") Then
      MessageBox.Show(RM.GetString("RmDoc01"), RM.GetString("Doc00"), MessageBoxButtons.OK)
      Exit Sub
    End If
    ' The raw reply string is shown as is; it is not parsed as XML.
    RTxtDoc.Text = XMLString
  End Sub

  Private Sub BtnFindDocs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFindDocs.Click

    RBtnInto.Checked = True

    If ExamDaysExpired() Then
      Me.Close()
      Exit Sub
    End If

    RTxtDoc.Clear()
    LstTitles.Items.Clear()
    LstWrters.Items.Clear()

    ' Terms shorter than three characters are refused before any request, with two messages in
    ' turn.
    If TxtRmdy.Text.Length < 3 Then
      MessageBox.Show(RM.GetString("RmDoc01"), RM.GetString("Doc00"), MessageBoxButtons.OK)
      MessageBox.Show(RM.GetString("RmDoc02"), RM.GetString("Doc00"), MessageBoxButtons.OK)
      Exit Sub
    End If
    TxtRmdy2.Text = TxtRmdy.Text
    Action = "Titles4Rmdy"
    ' The term is URL-escaped so characters such as "&" or spaces cannot break the posted form
    ' fields.
    Dim PostData As String = "&Rmdy=" & Uri.EscapeDataString(TxtRmdy.Text)
    ShowMessages(PostData)

  End Sub

  Private Sub BtnRdDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRdDoc.Click
    Dim PostData As String
    Dim DocName As String
    Dim DocWrt As String


    If Me.ExamDaysExpired() Then
      Me.Close()
      Exit Sub
    End If

    RTxtDoc.Clear()

    ' Both a non-empty list and a selection are required in each list, because title and writer
    ' are sent together.
    If LstTitles.Items.Count < 1 Then
      MessageBox.Show(RM.GetString("RmDoc03"), RM.GetString("Doc00"), MessageBoxButtons.OK)
      Exit Sub
    End If
    If LstTitles.SelectedIndex < 0 Then
      MessageBox.Show(RM.GetString("RmDoc03"), RM.GetString("Doc00"), MessageBoxButtons.OK)
      Exit Sub
    End If

    If LstWrters.Items.Count < 1 Then
      MessageBox.Show(RM.GetString("RmDoc04"), RM.GetString("Doc00"), MessageBoxButtons.OK)
      Exit Sub
    End If
    If LstWrters.SelectedIndex < 0 Then
      MessageBox.Show(RM.GetString("RmDoc04"), RM.GetString("Doc00"), MessageBoxButtons.OK)
      Exit Sub
    End If

    ' The wait cursor covers the blocking Connect call inside ShowMessages.
    Cursor = Cursors.WaitCursor

    ' LstTitles always holds plain title strings, not DocsWrtrs. Title and writer are sent
    ' together, URL-encoded, to pick one document.
    DocName = LstTitles.SelectedItem
    DocWrt = LstWrters.SelectedItem
    Action = "RdWritersDoc"
    PostData = "&DocTitle=" & Uri.EscapeDataString(DocName)
    PostData &= "&DocWrter=" & Uri.EscapeDataString(DocWrt)

    ShowMessages(PostData)
    Cursor = Cursors.Arrow

  End Sub

  Private Sub RTxtDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTxtDoc.KeyDown
    ' Modifiers must equal Control exactly, so keys held with Control alone are marked handled and
    ' the box does not act on them; Ctrl+Shift combinations are not matched.
    If e.Modifiers = Keys.Control Then
      e.Handled = True
    End If
  End Sub

  Private Sub LstWrters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstWrters.SelectedIndexChanged
    Dim DocWrtr As String
    Dim DcWtr As New DocsWrtrs

    DocWrtr = LstWrters.SelectedItem
    LstTitles.Items.Clear()

    ' With RBtnInto checked, titles come from all fetched entries; otherwise only from the prefix
    ' matches in BgnDocsList.
    If RBtnInto.Checked Then
      For fr = 0 To DocsLst.Items.Count - 1
        DcWtr = DocsLst.Items(fr)
        If DcWtr.DocWrtr = DocWrtr Then
          LstTitles.Items.Add(DcWtr.DocName)
        End If
      Next
      'LstTitels
      If LstTitles.Items.Count > 0 Then
        LstTitles.SetSelected(0, True)
      End If
      TxtCount.Text = LstTitles.Items.Count
      Exit Sub
    End If

    For fr = 0 To BgnDocsList.Items.Count - 1
      DcWtr = BgnDocsList.Items(fr)
      If DcWtr.DocWrtr = DocWrtr Then
        LstTitles.Items.Add(DcWtr.DocName)
      End If
    Next
    'LstTitels
    If LstTitles.Items.Count > 0 Then
      LstTitles.SetSelected(0, True)
    End If
    TxtCount.Text = LstTitles.Items.Count

  End Sub

  ''' <summary>
  ''' Rebuilds both visible lists from DocsLst using the current search text, not the one used at
  ''' fetch time. With "ABC", a title "ABCD" passes in both modes and "XABC" only in INTO mode.
  ''' </summary>
  Private Sub BtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
    Dim DocName As String
    Dim DocWrtr As String
    Dim DcWtr As New DocsWrtrs
    Dim BgnOrInt As String
    Dim Rmdy As String

    LstTitles.Items.Clear()
    LstWrters.Items.Clear()
    If RBtnInto.Checked = True Then
      BgnOrInt = "INTO"
    Else
      BgnOrInt = "BEGN"
    End If

    Rmdy = TxtRmdy.Text.ToUpper

    For fr = 0 To DocsLst.Items.Count - 1
      DcWtr = DocsLst.Items(fr)
      DocName = DcWtr.DocName
      DocWrtr = DcWtr.DocWrtr
      Select Case BgnOrInt
        Case "INTO"
          If DocName.Contains(Rmdy) Then
            If Not LstTitles.Items.Contains(DocName) Then
              LstTitles.Items.Add(DocName)
            End If
            If Not LstWrters.Items.Contains(DocWrtr) Then
              LstWrters.Items.Add(DocWrtr)
            End If
          End If
        Case "BEGN"
          If DocName.StartsWith(Rmdy) Then
            If Not LstTitles.Items.Contains(DocName) Then
              LstTitles.Items.Add(DocName)
            End If
            If Not LstWrters.Items.Contains(DocWrtr) Then
              LstWrters.Items.Add(DocWrtr)
            End If
          End If
      End Select
    Next
    TxtCount.Text = LstTitles.Items.Count.ToString


  End Sub

  ''' <summary>
  ''' Uses the same RBtnInto rule as the writer handler, then makes WtrName the only writer listed.
  ''' Always returns True.
  ''' </summary>
  Public Function RdWrter(ByVal WtrName As String) As Boolean
    Dim DocWrtr As String
    Dim DcWtr As New DocsWrtrs

    DocWrtr = WtrName
    LstTitles.Items.Clear()

    If RBtnInto.Checked = True Then
      For fr = 0 To DocsLst.Items.Count - 1
        DcWtr = DocsLst.Items(fr)
        If DcWtr.DocWrtr = DocWrtr Then
          LstTitles.Items.Add(DcWtr.DocName)
        End If
      Next
      'LstTitels
      If LstTitles.Items.Count > 0 Then
        LstTitles.SetSelected(0, True)
      End If
    Else
      For fr = 0 To BgnDocsList.Items.Count - 1
        DcWtr = BgnDocsList.Items(fr)
        If DcWtr.DocWrtr = DocWrtr Then
          LstTitles.Items.Add(DcWtr.DocName)
        End If
      Next
      'LstTitels
      If LstTitles.Items.Count > 0 Then
        LstTitles.SetSelected(0, True)
      End If
    End If

    LstWrters.Items.Clear()
    LstWrters.Items.Add(DocWrtr)
    ' Selecting the writer raises LstWrters.SelectedIndexChanged, which refills LstTitles again by
    ' the same rule.
    LstWrters.SetSelected(0, True)

    TxtCount.Text = LstTitles.Items.Count

    Return True

  End Function

  Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
    Me.Close()
  End Sub

End Class
