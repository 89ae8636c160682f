Imports System.IO
Imports System.Globalization
Imports System.Threading
Imports System.Net
Imports System.Data.SQLite
Imports System.Text
Imports System.Xml
Imports Microsoft.Win32
''' <summary>
''' Main MDI window of the application. Its load handler lets startup go on only after a config
''' file, network access, a local SQLite table and a server license all pass. Its menu handlers open
''' the child forms, most of them one at a time through shared counters, and switch the interface
''' language.
''' </summary>
Public Class OrgAnaLite_Menu

    ''' <summary>
    ''' Holds one license reply as text. AskLicense fills each field from the matching element of
    ''' the server's XML, and MainMenu_Load turns Status into an integer code and ExpDate and Simera
    ''' into dates.
    ''' </summary>
    Public Structure LicenseType

        Public Licns As String
        Public Status As String
        Public ExpDate As String
        Public Simera As String
        Public Email As String
        Public AppUser As String
        ''' <summary>
        ''' Copies each argument into the field of the same position; the numeric first argument is
        ''' stored in Licns as its text through implicit conversion.
        ''' </summary>
        Public Sub New(ByVal _Licns As Integer, _
                       ByVal _Status As String, _
                       ByVal _ExpDate As String, _
                       ByVal _Simera As String, _
                       ByVal _Email As String, _
                       ByVal _AppUser As String)

            Licns = _Licns
            Status = _Status
            ExpDate = _ExpDate
            Simera = _Simera
            Email = _Email
            AppUser = _AppUser

        End Sub

        Public Function GetLicns() As Integer
            Return Licns
        End Function

        Public Function GetStatus() As Long
            Return Status
        End Function
        Public Function GetExpDate() As Long
            Return ExpDate
        End Function
        Public Function GetSimera() As Long
            Return Simera
        End Function
        Public Function GetEmail() As String
            Return Email
        End Function
        Public Function GetAppUser() As String
            Return AppUser
        End Function
    End Structure

    ''' <summary>
    ''' AskLicense reads Action and only contacts the server when it equals "ReqstLicense"; ReqLsnc
    ''' sets it just before each request.
    ''' </summary>
    Dim Action As String  'Enp Parameter
    ''' <summary>
    ''' Rd_AppTbl fills User, PrssrId and AppName from the AppTbl rows. The timer shows User every
    ''' second and AppName is sent with the license request, so Rd_AppTbl must run before ReqLsnc.
    ''' </summary>
    Dim User As String    'mid  Parameter
    Dim PrssrId As String
    Dim AppName As String
    ''' <summary>
    ''' Receives the form width once, during load.
    ''' </summary>
    Dim Lft As Integer
    ''' <summary>
    ''' Set when the server reports status 100; the language handlers read it to put the demo marker
    ''' back into the caption after ApplyLocale has reset it.
    ''' </summary>
    Dim OperateInDemo As Boolean = False

    ''' <summary>
    ''' GetString on this manager looks up the thread's current UI culture, so message boxes follow
    ''' whatever culture ApplyLocale last set.
    ''' </summary>
    Dim RM As New Resources.ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(OrgAnaLite_Menu).Assembly)

    ''' <summary>
    ''' Keeps the info box spanning the form width less 10 pixels, 73 pixels above the bottom edge;
    ''' a 900-pixel-high form puts it at y = 827.
    ''' </summary>
    Private Sub MainMenu_ML_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        GrpBxInfo.Width = Me.Width - 10
        GrpBxInfo.Location = New Point(2, (Me.Height - 73))
    End Sub

    ''' <summary>
    ''' Startup sequence in which each step can end the application and later steps rely on earlier
    ''' ones: config file, network check, database paths, AppTbl presence, machine match, server
    ''' license, then status and expiry rules, and only then the clock timer.
    ''' </summary>
    Private Sub MainMenu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only these two stored culture names map to a language code; any other setting leaves
        ' W_AppLang as it was, and no locale is applied.
        If My.Settings.LangVal = "en-US" Then
            W_AppLang = 2
        ElseIf My.Settings.LangVal = "el-GR" Then
            W_AppLang = 1
        End If
        Select Case W_AppLang
            Case 1
                ApplyLocale("el-GR")
            Case 2
                ApplyLocale("en-US")
        End Select
        ' Centers the form in the desktop working area; with a working area 1920 pixels wide
        ' starting at Left 0 and a form 1000 pixels wide, x = (1920 - 1000) / 2 = 460.
        Dim area As Rectangle = SystemInformation.WorkingArea
        Dim x As Integer = area.Left + (area.Width - Me.Width) / 2
        Dim y As Integer = area.Top + (area.Height - Me.Height) / 2
        Lft = Me.Width
        Me.Location = New Point(x, y)


        ' The fixed single border also stops the user from resizing the form by dragging its
        ' edges.
        DisableCloseButton(Me.Handle)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        MenuItem_46.Checked = False
        ' Initial fixed position of the info box, used until the resize handler moves it.
        GrpBxInfo.Location = New Point(2, 685)

        ' The version is appended after ApplyLocale because applying the "$this" resources resets
        ' the caption.
        Text = Text & "  Ver. " & My.Application.Info.Version.ToString()

        ' When ReadConfigFile returns 0 it has already shown its own message and asked for exit,
        ' so the load just stops here.
        If ReadConfigFile("") = 0 Then Exit Sub

        ' Checked before any database or license work; with no connection the application shuts
        ' down, since the license is only obtained from the server.
        Dim Connected As Boolean = IsConnectedToInternet()


        If Not Connected Then
            MessageBox.Show(RM.GetString("MMmb01_a") & vbCrLf _
                            & RM.GetString("MMmb01_b"), _
                            "ORGANON_ANALYSIS_Lite", _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Exclamation)

            ' Close and Exit together end the run from inside Load, and Exit Sub keeps the rest of
            ' the load code from executing.
            Me.Close()
            Application.Exit()
            Exit Sub
        End If

        ' Both database files are expected next to the executable; TestDBfile, Rd_AppTbl and the
        ' child forms use the shared connection strings built from these paths.
        W_SqliteFile = Application.StartupPath & "\OrgAn_Lite.db3"
        W_SqlitePerson = Application.StartupPath & "\Person.db3"

        ' W_Encrypt decides whether the password entry is added, and both connection strings are
        ' always built the same way.
        If W_Encrypt Then
            StdDirSqlite = "Data Source=" & W_SqliteFile & ";New=True;Compress=True;Synchronous=Off;Password=DB_PASSWORD_PLACEHOLDER"
            SqlitePerson = "Data Source=" & W_SqlitePerson & ";New=True;Compress=True;Synchronous=Off;Password=DB_PASSWORD_PLACEHOLDER"
        Else
            StdDirSqlite = "Data Source=" & W_SqliteFile & ";New=True;Compress=True;Synchronous=Off"
            SqlitePerson = "Data Source=" & W_SqlitePerson & ";New=True;Compress=True;Synchronous=Off"
        End If

        ' Stops the application when the main database cannot be opened or lacks the AppTbl table;
        ' TestDBfile shows which of the two happened.
        If Not TestDBfile() Then

            Me.Close()
            Application.Exit()
            Exit Sub
        End If

        ' A non-zero count means at least one stored cpu_id row does not match this machine, so
        ' the user must register again before continuing; a table with no cpu_id row yields 0 and
        ' skips registration.
        If Rd_AppTbl() > 0 Then

            MessageBox.Show(RM.GetString("MMmb02"), _
                            "ORGANON_ANALYSIS_Lite", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)


            ' The dialog is modal, so W_RegResult is read only after the register form has closed.
            cur = New FrmRegister

            cur.ShowDialog(Me)

            If W_RegResult = True Then


            Else

                MessageBox.Show(RM.GetString("MMmb05_a") & vbCrLf _
                                    & RM.GetString("MMmb05_b"), _
                                   "ORGANON_ANALYSIS_Lite", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)

                Me.Close()

                Application.Exit()
                Exit Sub

            End If

        End If

        Dim DtExp As Date
        Dim Simera As Date
        Dim Tm As TimeSpan
        Dim LictxtS As String
        Dim LictxtE As String
        Dim LictxtF As String
        Dim LictxtP As String
        Dim Stat As Integer

        Dim aReqLsnc As LicenseType


        ' ReqLsnc needs AppName, which Rd_AppTbl filled above; the reply fields are copied into
        ' locals, and the email and user go straight into shared variables.
        aReqLsnc = ReqLsnc()

        LictxtS = aReqLsnc.Licns
        LictxtE = aReqLsnc.Status
        LictxtF = aReqLsnc.ExpDate
        LictxtP = aReqLsnc.Simera
        W_Email = aReqLsnc.Email
        W_AppUser = aReqLsnc.AppUser

        ' AskLicense writes "ERROR" into Licns when the reply lacks one of the expected elements;
        ' the user is then sent through registration and the license is requested again.
        If LictxtS.Contains("ERROR") Then
            MessageBox.Show(RM.GetString("MMmb03"), _
                           "ORGANON_ANALYSIS_Lite", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)


            MessageBox.Show(RM.GetString("MMmb04"), _
                            "ORGANON_ANALYSIS_Lite", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)

            ' This second registration attempt is the last one: a failed result ends the
            ' application.
            cur = New FrmRegister

            cur.ShowDialog(Me)
            If W_RegResult = True Then

                ' After a successful registration the license is requested once more, and the four
                ' license locals are taken from the new reply.
                aReqLsnc = ReqLsnc()

                LictxtS = aReqLsnc.Licns
                LictxtE = aReqLsnc.Status
                LictxtF = aReqLsnc.ExpDate
                LictxtP = aReqLsnc.Simera

            Else

                MessageBox.Show(RM.GetString("MMmb05_a") & vbCrLf _
                                    & RM.GetString("MMmb05_b"), _
                                    "ORGANON_ANALYSIS_Lite", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)

                Me.Close()
                Application.Exit()
                Exit Sub
            End If

        End If

        ' ExpDate and Simera arrive from the server as text and are parsed with CDate, which uses
        ' the current culture that ApplyLocale set on the thread.
        W_ExpDate = aReqLsnc.ExpDate

        DtExp = CDate(aReqLsnc.ExpDate)
        Simera = CDate(aReqLsnc.Simera)

        ' Whole days from the server's date in Simera to the expiry date. An expiry 5 days later
        ' gives Tm.Days = 5 and the license is not expired; the same day gives 0, which counts as
        ' expired.
        Tm = DtExp.Subtract(Simera)

        If Tm.Days > 0 Then
            W_DaysExpired = False


        Else
            W_DaysExpired = True

        End If


        ' The status text becomes the code that picks the branch below. It is also kept in
        ' W_Status for other handlers, such as the repertory menu's demo notice.
        Stat = CInt(LictxtE)
        W_Status = Stat

        ' Codes: 0 stops at once; 100 is demo mode; 110 and 120 run the same expiry checks as demo
        ' mode but without the demo marker; any other code closes the application with no message.
        Select Case Stat

            Case 0
                Dim msgz1 As String

                If W_AppLang = 1 Then

                    ' The text of these messages is built in code for each language instead of
                    ' being taken from RM.
                    msgz1 = "Η Εφαρμογή δεν Λειτουργεί." & vbCrLf
                    msgz1 = msgz1 & "Επικοινωνήστε με το διαχειριστή" & vbCrLf
                    msgz1 = msgz1 & "email -> support@vendor-site.example"
                Else

                    msgz1 = "The Application Does Not Work" & vbCrLf
                    msgz1 = msgz1 & "Please contact the administrator" & vbCrLf
                    msgz1 = msgz1 & "email -> support@vendor-site.example"

                End If

                ' Usage opens the license form as a child of this window before the message box
                ' and the shutdown.
                Usage()
                MessageBox.Show(msgz1, _
                            "ORGANON_ANALYSIS_Lite", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
                Me.Close()
                Application.Exit()
                Exit Sub

            ' Demo mode marks the caption and sets OperateInDemo, and the expiry and warning
            ' checks below still apply.
            Case 100
                Text = Text & "                                        -->     IN DEMO OPERATION     <--"
                OperateInDemo = True

                If W_DaysExpired = True Then
                    'CEASE THE APPLICATION PERIOD IS EXPIRED

                    Dim msgz1 As String
                    If W_AppLang = 1 Then

                        msgz1 = "Η Εφαρμογή σταμάτησε να Λειτουργεί." & vbCrLf
                        msgz1 = msgz1 & "Η δωρεάν περίοδος χρήσης έλειξε." & vbCrLf
                        msgz1 = msgz1 & "Επικοινωνήστε με το διαχειριστή" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"
                    Else

                        msgz1 = "Application ceased to work." & vbCrLf
                        msgz1 = msgz1 & "The free usage period was lost." & vbCrLf
                        msgz1 = msgz1 & "Please contact the administrator" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"

                    End If

                    Usage()

                    MessageBox.Show(msgz1, _
                                "ORGANON_ANALYSIS_Lite", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                    Me.Close()
                    Application.Exit()
                    Exit Sub
                End If

                ' Warns when fewer than 10 days remain: Tm.Days = 3 produces a message saying 3
                ' days are left, while Tm.Days = 10 shows nothing.
                If Tm.Days < 10 Then
                    Dim msgz1 As String

                    If W_AppLang = 1 Then

                        msgz1 = "Η περίοδος της δωρεάν χρήσης λήγει σε " & Tm.Days & " ημέρες" & vbCrLf
                        msgz1 = msgz1 & "Για ανανέωση επικοινωνήστε με το διαχειριστή" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"

                    Else

                        msgz1 = "The free usage period expires in " & Tm.Days & " days" & vbCrLf
                        msgz1 = msgz1 & "Please contact the administrator for renewal" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"

                    End If

                    MessageBox.Show(msgz1, _
                            "ORGANON_ANALYSIS_Lite", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
                End If


            ' Applies the same expiry stop and 10-day warning as demo mode, with wording that does
            ' not mention a free period.
            Case 110
                'USER DEFINED RIGHTS

                If W_DaysExpired = True Then
                    'CEASE THE APPLICATION PERIOD IS EXPIRED
                    Dim msgz1 As String
                    If W_AppLang = 1 Then

                        msgz1 = "Η Εφαρμογή δεν Λειτουργεί." & vbCrLf
                        msgz1 = msgz1 & "Η περίοδος χρήσης έλειξε." & vbCrLf
                        msgz1 = msgz1 & "Επικοινωνήστε με το διαχειριστή" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"
                    Else

                        msgz1 = "Application ceased to work." & vbCrLf
                        msgz1 = msgz1 & "The usage period was lost." & vbCrLf
                        msgz1 = msgz1 & "Please contact the administrator" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"

                    End If

                    Usage()
                    MessageBox.Show(msgz1, _
                            "ORGANON_ANALYSIS_Lite", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
                    Me.Close()
                    Application.Exit()
                    Exit Sub
                End If
                If Tm.Days < 10 Then
                    Dim msgz1 As String
                    If W_AppLang = 1 Then

                        msgz1 = "Η περίοδος χρήσης της εφαρμογής λήγει σε " & Tm.Days & " ημέρες" & vbCrLf
                        msgz1 = msgz1 & "Για ανανέωση επικοινωνήστε με το διαχειριστή" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"
                    Else

                        msgz1 = "Application period expires in " & Tm.Days & " days" & vbCrLf
                        msgz1 = msgz1 & "Please contact the administrator for renewal" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"
                    End If

                    MessageBox.Show(msgz1, _
                            "ORGANON_ANALYSIS_Lite", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
                End If

            ' Behaves exactly like code 110.
            Case 120
                'ABSOLETE

                If W_DaysExpired = True Then
                    'CEASE THE APPLICATION PERIOD IS EXPIRED
                    Dim msgz1 As String
                    If W_AppLang = 1 Then


                        msgz1 = "Η Εφαρμογή δεν Λειτουργεί." & vbCrLf
                        msgz1 = msgz1 & "Η περίοδος χρήσης έλειξε." & vbCrLf
                        msgz1 = msgz1 & "Επικοινωνήστε με το διαχειριστή" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"
                    Else

                        msgz1 = "Application ceased to work." & vbCrLf
                        msgz1 = msgz1 & "The usage period was lost." & vbCrLf
                        msgz1 = msgz1 & "Please contact the administrator" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"

                    End If

                    Usage()
                    MessageBox.Show(msgz1, _
                                "ORGANON_ANALYSIS_Lite", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                    Me.Close()
                    Application.Exit()
                    Exit Sub
                End If
                If Tm.Days < 10 Then
                    Dim msgz1 As String
                    If W_AppLang = 1 Then

                        msgz1 = "Η περίοδος χρήσης της εφαρμογής λήγει σε " & Tm.Days & " ημέρες" & vbCrLf
                        msgz1 = msgz1 & "Για ανανέωση επικοινωνήστε με το διαχειριστή" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"
                    Else

                        msgz1 = "Application period expires in " & Tm.Days & " days" & vbCrLf
                        msgz1 = msgz1 & "Please contact the administrator for renewal" & vbCrLf
                        msgz1 = msgz1 & "email ->  support@vendor-site.example"


                    End If

                    MessageBox.Show(msgz1, _
                            "ORGANON_ANALYSIS_Lite", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
                End If

            ' Any status code not listed above ends the application without a message.
            Case Else

                Me.Close()
                Application.Exit()
                Exit Sub

        End Select


        ' TimerStatus_Tick refreshes the clock and patient labels once a second; the timer starts
        ' only after every license check has passed.
        TimerStatus.Interval = 1000
        TimerStatus.Start()

    End Sub

    ''' <summary>
    ''' Switches both the UI culture and the formatting culture of the current thread. It then
    ''' reapplies the designer resources of the form ("$this") and, recursively, of every control,
    ''' so all captions change without recreating the form.
    ''' </summary>
    Private Sub ApplyLocale(ByVal locale_name As String)
        Dim culture_info As New Globalization.CultureInfo(locale_name)
        Dim component_resource_manager As New System.ComponentModel.ComponentResourceManager(Me.GetType())
        components = New System.ComponentModel.Container()
        ' Set the initial UI culture for this thread.
        Threading.Thread.CurrentThread.CurrentUICulture = culture_info
        Threading.Thread.CurrentThread.CurrentCulture = culture_info
        ' Loop over the controls and update their resources.
        component_resource_manager.ApplyResources(Me, "$this", culture_info)
        For Each ctl As Control In Me.Controls
            ApplyLocaleToControl(ctl, component_resource_manager, culture_info)
        Next
    End Sub

    ''' <summary>
    ''' Applies the resources keyed by the control's Name, then walks its children. A MenuStrip is
    ''' handled through its Items, because menu entries are ToolStripItems and do not appear in
    ''' Controls.
    ''' </summary>
    Private Sub ApplyLocaleToControl(ByVal ctl As Control, _
        ByVal component_resource_manager As System.ComponentModel.ComponentResourceManager, _
        ByVal culture_info As System.Globalization.CultureInfo)
        ' Set the final UI culture for this control.
        component_resource_manager.ApplyResources(ctl, ctl.Name, culture_info)

        If TypeOf ctl Is MenuStrip Then
            Dim mnu As MenuStrip = DirectCast(ctl, MenuStrip)
            For Each itm As ToolStripMenuItem In mnu.Items
                ApplyLocaleToToolStripItem(itm, component_resource_manager, culture_info)
            Next
        Else
            For Each subctl As Control In ctl.Controls
                ApplyLocaleToControl(subctl, component_resource_manager, culture_info)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Recurses through each menu item's DropDownItems, so submenus at any depth get their resource
    ''' text.
    ''' </summary>
    Private Sub ApplyLocaleToToolStripItem(ByVal item As ToolStripItem, _
        ByVal component_resource_manager As System.ComponentModel.ComponentResourceManager, _
        ByVal culture_info As System.Globalization.CultureInfo)
        component_resource_manager.ApplyResources(item, item.Name, culture_info)

        If TypeOf item Is ToolStripMenuItem Then
            Dim menu_item As ToolStripMenuItem = DirectCast(item, ToolStripMenuItem)
            For Each sub_item As ToolStripItem In menu_item.DropDownItems
                ApplyLocaleToToolStripItem(sub_item, _
                    component_resource_manager, culture_info)
            Next sub_item
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when a ping to the fixed host succeeds; any exception, such as having no
    ''' network, yields False.
    ''' </summary>
    Function HaveInternetConnection() As Boolean

        Try
            Return (My.Computer.Network.Ping("www.google.com"))
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Needs both an available network and a successful DNS lookup of the fixed host; a failed
    ''' lookup throws and becomes False, so a network without name resolution counts as offline.
    ''' </summary>
    Function IsConnectedToInternet() As [Boolean]
        If My.Computer.Network.IsAvailable Then
            Try

                Dim hostInfo As IPHostEntry = Dns.GetHostEntry("www.google.com")
                Return True
            Catch ex As Exception

                Return False
            End Try
        Else

            Return False
        End If
    End Function

    ''' <summary>
    ''' Opens the main database with the shared connection string and asks sqlite_master for a table
    ''' named AppTbl, returning True only when that table exists.
    ''' </summary>
    Private Function TestDBfile() As Boolean

        ' Any runtime error, such as a file that cannot be opened, jumps to Err_, which shows the
        ' error text, closes the connection if one was created and returns False.
        On Error GoTo Err_

        Dim sConn As SQLiteConnection
        Dim cmd As SQLiteCommand
        Dim reader As SQLiteDataReader
        Dim SqlStmt As String

        cmd = New SQLiteCommand

        sConn = New SQLiteConnection(StdDirSqlite)

        SqlStmt = "SELECT name FROM sqlite_master WHERE type='table' AND name='AppTbl'"

        sConn.Open()
        cmd.CommandText = SqlStmt
        cmd.Connection = sConn


        ' Table names in sqlite_master are unique, so the query returns at most one row and
        ' HasRows alone shows whether the table exists.
        reader = cmd.ExecuteReader

        If reader.HasRows Then
            reader.Close()
            sConn.Close()
            Return True
        End If

        ' A missing AppTbl falls through to an information message, and the method returns False.
        MessageBox.Show(RM.GetString("MMmb06"), _
                        "ORGANON_ANALYSIS_Lite", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)

        reader.Close()
        sConn.Close()

        Return False

Err_:

        MsgBox("Error: " & Err.Description)
        If Not sConn Is Nothing Then sConn.Close()

        Return False

    End Function

    ''' <summary>
    ''' Reads every row of AppTbl, keeps the user, cpu_id and app_name values in fields, and returns
    ''' how many cpu_id rows differ from GetMACAddress's value. One matching cpu_id row gives 0; two
    ''' rows that do not match give 2.
    ''' </summary>
    Private Function Rd_AppTbl() As Integer

        Dim sConn As SQLiteConnection
        Dim cmd As SQLiteCommand
        Dim reader As SQLiteDataReader
        Dim PcMAC As String
        Dim szs As String
        Dim sqs As String
        Dim x As Integer

        cmd = New SQLiteCommand

        x = 0
        PcMAC = GetMACAddress()

        szs = ""


        sConn = New SQLiteConnection(StdDirSqlite)

        sqs = "SELECT * FROM AppTbl "

        sConn.Open()
        cmd.CommandText = sqs
        cmd.Connection = sConn


        reader = cmd.ExecuteReader

        ' Each row is one setting, with its name in app_id and its value in app_val.
        Do While reader.Read


            Dim field As String
            field = ""
            ' CheckDBNull reads both columns as strings. Names other than the three below are
            ' ignored, and when a name repeats, the last row read wins.
            szs = CheckDBNull(reader.Item("app_id"), enumObjectType.StrType)
            field = CheckDBNull(reader.Item("app_val"), enumObjectType.StrType)


            If szs = "user" Then
                User = field
            End If

            If szs = "cpu_id" Then
                PrssrId = field
                ' Each mismatch raises the count, and MainMenu_Load treats any count above zero as
                ' a request to register.
                If PrssrId <> PcMAC Then
                    x = x + 1
                End If
            End If


            If (szs = "app_name") Then

                AppName = field

            End If


        Loop

        sConn.Close()

        Return x

    End Function

    ''' <summary>
    ''' Reads Application.cfg from the startup folder as name=value lines to set W_WebSite and
    ''' W_PreFix. It returns 1 only when exactly two recognised lines were counted; otherwise it
    ''' shows a message, asks for exit and returns 0.
    ''' </summary>
    Public Function ReadConfigFile(Optional ByVal StrFl As String = "") As Integer

        Dim filLine As String

        Dim Line As String                   ' To hold file contents.
        Dim ln(4) As String
        Dim i As Integer

        Dim stFil As String

        stFil = Application.StartupPath & "\Application.cfg"
        i = 0

        ' Open file to read from.
        If File.Exists(stFil) Then

            Dim oReader As System.IO.StreamReader = _
             New System.IO.StreamReader(stFil)

            filLine = oReader.ReadLine()

            ' Reading stops at the first empty line or at the end of the file, because the Nothing
            ' from ReadLine compares equal to "" in Visual Basic; lines after a blank line are
            ' never read.
            Do While filLine <> ""
                Line = filLine
                ' The value is the text between the first and second "=": "WebSite=a=b" gives
                ' ln(1) = "a".
                ln = Split(filLine, "=")

                If ln(0) = "WebSite" Then

                    W_WebSite = ln(1)
                    i = i + 1

                End If

                If ln(0) = "PreFix" Then

                    W_PreFix = ln(1)
                    i = i + 1

                End If

                filLine = oReader.ReadLine
            Loop

            oReader.Close()

            ' The count is of matching lines, not distinct names. Two WebSite lines and no PreFix
            ' line also give 2 and pass, while both names plus one repeat give 3 and fail.
            If i <> 2 Then

                MessageBox.Show(RM.GetString("MMmb07"), _
                                "ORGANON_ANALYSIS_Lite", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Hand)

                ' Exit is requested before the form closes, so callers still have to check for the
                ' 0 result, as MainMenu_Load does.
                Application.Exit()
                Me.Close()
                Return 0
            End If

        Else

            MessageBox.Show(RM.GetString("MMmb08"), _
                            "ORGANON_ANALYSIS_Lite", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Hand)

            Application.Exit()
            Me.Close()
            Return 0
        End If

        Return 1


    End Function


    ''' <summary>
    ''' Sets Action for AskLicense and builds the view string from GetMACAddress's value and
    ''' AppName, as "&amp;PcSn=&lt;value&gt;&amp;AppName=&lt;name&gt;". A message is shown when the
    ''' reply's Status is "ERROR", and the reply is returned either way.
    ''' </summary>
    Private Function ReqLsnc() As LicenseType

        Dim PcMAC As String

        PcMAC = GetMACAddress()

        Action = "ReqstLicense"

        Dim License As LicenseType

        Dim End_point As String
        Dim User_view As String


        End_point = "&PcSn=" & PcMAC          'Enp Parameter
        User_view = End_point
        User_view = User_view & "&AppName=" & AppName

        License = AskLicense(User_view)


        If License.Status = "ERROR" Then

            MessageBox.Show("ERROR in Reading_Lisence License ", _
                            "ORGANON_ANALYSIS_Lite", _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Exclamation)


        Else

        End If

        ' The load handler tests Licns for "ERROR", while this method tests Status, so a failed
        ' reply can be reported through either field.
        Return License

    End Function

    ''' <summary>
    ''' Posts "view=" plus the given string through WebBridge to the regusers page under W_WebSite,
    ''' then reads six elements under //Messages/Message from the XML reply into a LicenseType.
    ''' </summary>
    Private Function AskLicense(ByVal View As String) As LicenseType
        Dim WebBr As New WebBridge

        Dim xmlDoc As XmlDocument
        xmlDoc = New XmlDocument
        ' With no resolver set, LoadXml does not fetch external DTDs or entities referenced by the
        ' server reply.
        xmlDoc.XmlResolver = Nothing

        Dim resVal As String
        Dim License As New LicenseType


        With WebBr
            .URL = W_WebSite & "/regusers_jalrolia.php"

            ' The database name is set only for that one prefix; for any other prefix DbName keeps
            ' whatever value WebBridge starts with.
            If W_PreFix = "hzeysi" Then
                .DbName = W_PreFix + "_regdb"
            End If

            .TblName = "regtable"
            .Action = Action    'Enp Parameter
            ' The view string already begins with "&", so the posted body has the form
            ' view=&PcSn=...&AppName=....
            .PostData = "view=" & View
            If Action = "ReqstLicense" Then
                ' If Connect returns False, the structure is returned with every field still
                ' unset.
                If .Connect() Then
                    resVal = .XMLResponse

                    xmlDoc.LoadXml(resVal)


                    ' SelectSingleNode returns Nothing for a missing element, and reading
                    ' InnerText on it throws; the catch then sets Licns to "ERROR", and fields
                    ' read before the failure keep their values.
                    Try
                        License.Licns = xmlDoc.SelectSingleNode("//Messages/Message/License").InnerText
                        License.Status = xmlDoc.SelectSingleNode("//Messages/Message/Status").InnerText
                        License.ExpDate = xmlDoc.SelectSingleNode("//Messages/Message/ExpDate").InnerText
                        License.Simera = xmlDoc.SelectSingleNode("//Messages/Message/Simera").InnerText
                        License.AppUser = xmlDoc.SelectSingleNode("//Messages/Message/AppUser").InnerText
                        License.Email = xmlDoc.SelectSingleNode("//Messages/Message/Email").InnerText

                    Catch ex As Exception
                        License.Licns = "ERROR"
                    End Try

                End If
            End If
        End With

        Return License

    End Function
    ''' <summary>
    ''' Runs every second once loading has finished. Shows the date and time, the AppTbl user, and
    ''' the selected patient's name when W_PersonId is positive, choosing the label language from
    ''' W_AppLang.
    ''' </summary>
    Private Sub TimerStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStatus.Tick

        ' Both the date and the time use the long patterns of the current culture, so their format
        ' follows ApplyLocale.
        LblDT.Text = Now.ToLongDateString & "  " & Now.ToLongTimeString

        LblUser.Text = User


        If W_AppLang = 1 Then

            If W_PersonId > 0 Then

                LblPasient.Text = "ΑΣΘΕΝΗΣ : " + W_LName + "  " + W_FName

            Else
                LblPasient.Text = "ΑΣΘΕΝΗΣ : " + "ΚΑΝΕΙΣ"

            End If
        Else

            If W_PersonId > 0 Then

                LblPasient.Text = "PATIENT : " + W_LName + "  " + W_FName

            Else
                LblPasient.Text = "PATIENT : " + "NO BODY"

            End If

        End If
    End Sub


    ''' <summary>
    ''' Opens the repertory as a single MDI child. When its counter is zero, a new form is created,
    ''' counted and placed; otherwise the open form with that Name is looked up and activated.
    ''' </summary>
    Private Sub MenuItem_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_11.Click


        Dim pFrm As Form
        Dim i As Integer
        Dim j As Integer

        If W_ORGANISNOS = 0 Then                   'FrmLiteRepertory

            W_ORGANISNOS = W_ORGANISNOS + 1
            CurFrm = New FrmLiteRepertory

            CurFrm.MdiParent = Me
            CurFrm.Show()
            pFrm = CurFrm

            pFrm.MaximizeBox = False

            pFrm.FormBorderStyle = FormBorderStyle.FixedSingle
            pFrm.MdiParent = Me
            pFrm.StartPosition = FormStartPosition.Manual

            ' Places the child near the bottom-right corner of the client area: with a client
            ' width of 1200, a form 700 wide and a 2-pixel 3D border, i = 1200 - (700 + 4 + 18) =
            ' 478.
            i = Me.ClientSize.Width - (pFrm.Width + SystemInformation.Border3DSize.Width * 2 + 18)
            j = Me.ClientSize.Height - (pFrm.Height + SystemInformation.Border3DSize.Height * 2 + 35)

            pFrm.Location = New Point(i, j)


            pFrm.Show()
            pFrm = Nothing
        Else

            ' The backward scan stops at the first match, which is the last form with that Name in
            ' OpenForms.
            For i = Application.OpenForms.Count - 1 To 0 Step -1
                If Application.OpenForms.Item(i).Name = "FrmLiteRepertory" Then
                    CurFrm = Application.OpenForms.Item(i)
                    Application.OpenForms.Item(i).Activate()
                    Exit For
                End If
            Next

        End If

        ' In both paths the child is restored from a minimized or maximized state before
        ' cascading.
        CurFrm.WindowState = System.Windows.Forms.FormWindowState.Normal


        ' Cascade rearranges all MDI children, so the position computed above lasts only until
        ' this call.
        Me.LayoutMdi(MdiLayout.Cascade)

        ' Users in demo mode (status 100) get an extra notice every time this window is opened or
        ' reactivated.
        If W_Status = 100 Then
            MessageBox.Show(RM.GetString("DocMb05"), RM.GetString("OrgAnal"), MessageBoxButtons.OK)

        End If

    End Sub

    ''' <summary>
    ''' Same single-instance pattern, for FrmPersons, with the counter tested the other way round: a
    ''' value above zero means the form is already open.
    ''' </summary>
    Private Sub MenuItem_14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem_14.Click

        Dim pFrm As Form
        Dim i As Integer
        Dim j As Integer

        If W_PERSONS > 0 Then          '  Αναζήτηση ασθενών

            For i = Application.OpenForms.Count - 1 To 0 Step -1
                If Application.OpenForms.Item(i).Name = "FrmPersons" Then
                    CurFrm = Application.OpenForms.Item(i)
                    Application.OpenForms.Item(i).Activate()
                    Exit For
                End If
            Next

        Else

            W_PERSONS = 1

            CurFrm = New FrmPersons

            CurFrm.MdiParent = Me
            CurFrm.Show()

            pFrm = CurFrm

            pFrm.MaximizeBox = False

            pFrm.FormBorderStyle = FormBorderStyle.FixedSingle
            pFrm.MdiParent = Me
            pFrm.StartPosition = FormStartPosition.Manual


            i = Me.ClientSize.Width - (pFrm.Width + SystemInformation.Border3DSize.Width * 2 + 18)
            j = Me.ClientSize.Height - (pFrm.Height + SystemInformation.Border3DSize.Height * 2 + 35)

            pFrm.Location = New Point(i, j)

            pFrm.Show()
            pFrm = Nothing
        End If

        CurFrm.WindowState = System.Windows.Forms.FormWindowState.Normal


        Me.LayoutMdi(MdiLayout.Cascade)

    End Sub

    ''' <summary>
    ''' Visits need a selected patient; while W_PersonId is 0 an error message is shown and nothing
    ''' opens.
    ''' </summary>
    Private Sub MenuItem_14a_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_14a.Click


        Dim pFrm As Form
        Dim i As Integer
        Dim j As Integer


        If W_PersonId = 0 Then

            MessageBox.Show(RM.GetString("MMmb09"), _
                            "ORGANON_ANALYSIS_Lite", _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Error)
            Exit Sub
        End If

        If W_VISITS > 0 Then                'FrmVisits

            For i = Application.OpenForms.Count - 1 To 0 Step -1
                If Application.OpenForms.Item(i).Name = "FrmVisits" Then
                    CurFrm = Application.OpenForms.Item(i)
                    Application.OpenForms.Item(i).Activate()
                    Exit For
                End If
            Next

        Else
            W_VISITS = 1

            CurFrm = New FrmVisits

            CurFrm.MdiParent = Me
            CurFrm.Show()
            pFrm = CurFrm

            pFrm.MaximizeBox = False

            pFrm.FormBorderStyle = FormBorderStyle.FixedSingle
            pFrm.MdiParent = Me
            pFrm.StartPosition = FormStartPosition.Manual


            ' Uses margins of 5 and 60 pixels instead of 18 and 35, so this form starts further up
            ' and further right than the others.
            i = Me.ClientSize.Width - (pFrm.Width + SystemInformation.Border3DSize.Width * 2 + 5)
            j = Me.ClientSize.Height - (pFrm.Height + SystemInformation.Border3DSize.Height * 2 + 60)

            pFrm.Location = New Point(i, j)

            pFrm.Show()
            pFrm = Nothing

        End If

        CurFrm.WindowState = System.Windows.Forms.FormWindowState.Normal


        Me.LayoutMdi(MdiLayout.Cascade)

    End Sub

    ''' <summary>
    ''' Same single-instance pattern for FrmPdfDocsLite, counted in W_PdfDOCUMENTS and found again
    ''' by that form Name.
    ''' </summary>
    Private Sub MenuItem_16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_16.Click


        Dim pFrm As Form
        Dim i As Integer
        Dim j As Integer


        If W_PdfDOCUMENTS = 0 Then                   'FrmPdfDocs

            W_PdfDOCUMENTS = W_PdfDOCUMENTS + 1
            CurFrm = New FrmPdfDocsLite

            CurFrm.MdiParent = Me
            CurFrm.Show()
            pFrm = CurFrm

            pFrm.MaximizeBox = False

            pFrm.FormBorderStyle = FormBorderStyle.FixedSingle
            pFrm.MdiParent = Me
            pFrm.StartPosition = FormStartPosition.Manual

            i = Me.ClientSize.Width - (pFrm.Width + SystemInformation.Border3DSize.Width * 2 + 18)
            j = Me.ClientSize.Height - (pFrm.Height + SystemInformation.Border3DSize.Height * 2 + 35)

            pFrm.Location = New Point(i, j)

            pFrm.Show()
            pFrm = Nothing
        Else

            For i = Application.OpenForms.Count - 1 To 0 Step -1
                If Application.OpenForms.Item(i).Name = "FrmPdfDocsLite" Then
                    CurFrm = Application.OpenForms.Item(i)
                    Application.OpenForms.Item(i).Activate()
                    Exit For
                End If
            Next

        End If

        CurFrm.WindowState = System.Windows.Forms.FormWindowState.Normal

        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    ''' <summary>
    ''' Same single-instance pattern for FrmISuggestions, counted in W_SUGGESTIONS.
    ''' </summary>
    Private Sub MenuItem_17_Suggestions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_17_Suggestions.Click

        Dim pFrm As Form
        Dim i As Integer
        Dim j As Integer


        If W_SUGGESTIONS = 0 Then       'FrmISuggestions

            W_SUGGESTIONS = W_SUGGESTIONS + 1

            CurFrm = New FrmISuggestions

            CurFrm.MdiParent = Me

            CurFrm.Show()
            pFrm = CurFrm

            pFrm.MaximizeBox = False

            pFrm.FormBorderStyle = FormBorderStyle.FixedSingle
            pFrm.MdiParent = Me
            pFrm.StartPosition = FormStartPosition.Manual


            i = Me.ClientSize.Width - (pFrm.Width + SystemInformation.Border3DSize.Width * 2 + 18)
            j = Me.ClientSize.Height - (pFrm.Height + SystemInformation.Border3DSize.Height * 2 + 35)

            pFrm.Location = New Point(i, j)

            pFrm.Show()
            pFrm = Nothing

        Else

            For i = Application.OpenForms.Count - 1 To 0 Step -1
                If Application.OpenForms.Item(i).Name = "FrmISuggestions" Then
                    CurFrm = Application.OpenForms.Item(i)
                    Application.OpenForms.Item(i).Activate()
                    Exit For
                End If
            Next

        End If

        CurFrm.WindowState = System.Windows.Forms.FormWindowState.Normal

        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    ''' <summary>
    ''' Same single-instance pattern for FrmPdfBooksLite, counted in W_PDF_BOOKS.
    ''' </summary>
    Private Sub MenuItem_18_Info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_18_Info.Click

        Dim pFrm As Form
        Dim i As Integer
        Dim j As Integer

        If W_PDF_BOOKS = 0 Then       'FrmPdfBooksL

            W_PDF_BOOKS = W_PDF_BOOKS + 1

            CurFrm = New FrmPdfBooksLite

            CurFrm.MdiParent = Me
            CurFrm.Show()
            pFrm = CurFrm

            pFrm.MaximizeBox = False

            pFrm.FormBorderStyle = FormBorderStyle.FixedSingle
            pFrm.MdiParent = Me
            pFrm.StartPosition = FormStartPosition.Manual


            i = Me.ClientSize.Width - (pFrm.Width + SystemInformation.Border3DSize.Width * 2 + 18)
            j = Me.ClientSize.Height - (pFrm.Height + SystemInformation.Border3DSize.Height * 2 + 35)

            pFrm.Location = New Point(i, j)

            pFrm.Show()
            pFrm = Nothing
        Else

            For i = Application.OpenForms.Count - 1 To 0 Step -1
                If Application.OpenForms.Item(i).Name = "FrmPdfBooksLite" Then
                    CurFrm = Application.OpenForms.Item(i)
                    Application.OpenForms.Item(i).Activate()
                    Exit For
                End If
            Next

        End If
        CurFrm.WindowState = System.Windows.Forms.FormWindowState.Normal


        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    ''' <summary>
    ''' Same single-instance pattern for FrmLexico, counted in W_LEXICO.
    ''' </summary>
    Private Sub MenuItem_18Lex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem_18Lex.Click

        Dim pFrm As Form
        Dim i As Integer
        Dim j As Integer

        If W_LEXICO = 0 Then       'FrmLexico

            W_LEXICO = W_LEXICO + 1

            CurFrm = New FrmLexico

            CurFrm.MdiParent = Me
            CurFrm.Show()
            pFrm = CurFrm

            pFrm.MaximizeBox = False

            pFrm.FormBorderStyle = FormBorderStyle.FixedSingle
            pFrm.MdiParent = Me
            pFrm.StartPosition = FormStartPosition.Manual


            i = Me.ClientSize.Width - (pFrm.Width + SystemInformation.Border3DSize.Width * 2 + 18)
            j = Me.ClientSize.Height - (pFrm.Height + SystemInformation.Border3DSize.Height * 2 + 35)

            pFrm.Location = New Point(i, j)

            pFrm.Show()
            pFrm = Nothing
        Else

            For i = Application.OpenForms.Count - 1 To 0 Step -1
                If Application.OpenForms.Item(i).Name = "FrmLexico" Then
                    CurFrm = Application.OpenForms.Item(i)
                    Application.OpenForms.Item(i).Activate()
                    Exit For
                End If
            Next

        End If
        CurFrm.WindowState = System.Windows.Forms.FormWindowState.Normal


        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub


    ''' <summary>
    ''' MdiChildren returns an array, so closing each child inside the loop does not disturb the
    ''' iteration.
    ''' </summary>
    Private Sub MenuItem_42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_42.Click

        For Each child As Form In Me.MdiChildren
            child.Close()
        Next

    End Sub

    Private Sub MenuItem_44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_44.Click

        Me.LayoutMdi(System.Windows.Forms.MdiLayout.Cascade)

    End Sub

    Private Sub MenuItem_45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_45.Click


        Usage()


    End Sub


    ''' <summary>
    ''' Creates a new license form on every call, with no single-instance check, and shows it as a
    ''' child kept inside this window.
    ''' </summary>
    Private Sub Usage()

        Dim pFrm As Form

        CurFrm = New FrmLicns

        pFrm = CurFrm

        pFrm.MaximizeBox = False
        pFrm.FormBorderStyle = FormBorderStyle.FixedSingle
        pFrm.MdiParent = Me
        pFrm.StartPosition = FormStartPosition.Manual

        pFrm.Show()
        pFrm = Nothing

    End Sub

    ''' <summary>
    ''' The menu entry is disabled while the modal register dialog is open and is enabled again only
    ''' when registration succeeds; a failed registration exits the application.
    ''' </summary>
    Private Sub MenuItem_45Reg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_45Reg.Click

        MenuItem_45Reg.Enabled = False
        cur = New FrmRegister

        cur.ShowDialog(Me)

        If W_RegResult = True Then


        Else

            MessageBox.Show(RM.GetString("MMmb10_a") & vbCrLf _
                                 & RM.GetString("MMmb10_b"), _
                                "ORGANON_ANALYSIS_Lite", _
                                 MessageBoxButtons.OK, _
                                 MessageBoxIcon.Exclamation)
            Me.Close()

            Application.Exit()
            Exit Sub

        End If
        MenuItem_45Reg.Enabled = True

    End Sub

    Private Sub MenuItem_45UpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_45UpDate.Click


        ' Update checking is handed entirely to Web_update.NewVersion.
        Web_update.NewVersion()


    End Sub

    Private Sub MenuItem_46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_46.Click


    End Sub

    ''' <summary>
    ''' The info box's visibility follows the menu item's checked state at the moment of the click.
    ''' </summary>
    Private Sub MenuItem_47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_47.Click
        GrpBxInfo.Visible = MenuItem_47.Checked
    End Sub


    ''' <summary>
    ''' Asks for confirmation in the current language, and only a Yes answer goes on to exit.
    ''' </summary>
    Private Sub MenuItem_19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_19.Click

        Dim result As Integer
        Dim Msg As String

        If W_AppLang = 1 Then

            Msg = "Θα τερματίσεις την εφαρμογή ?"

        Else

            Msg = "Stop Running and Exit ?"

        End If

        result = MessageBox.Show(Msg, _
                                 "ORGANON_ANALYSIS_Lite", _
                                 MessageBoxButtons.YesNo, _
                                 MessageBoxIcon.Question)

        If result = DialogResult.No Then
            Exit Sub

        End If

        ' Exit is requested before the main form closes.
        Application.Exit()
        Me.Close()

    End Sub


    ''' <summary>
    ''' Changing the language closes every child form first and stores the choice in the user
    ''' settings, so the next start loads it. It then reapplies the resources, which reset the
    ''' caption, so the version and demo marker are appended again.
    ''' </summary>
    Private Sub MenuItem_50_GR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_50_GR.Click

        Dim result As Integer = MessageBox.Show("Θέλετε να αλλάξετε τη γλώσσα επικοινωνίας με την εφαρμογή;", _
                        "ORGANON_ANALYSIS_Lite", _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question)
        If result = DialogResult.No Then
            Exit Sub
        End If

        For Each child As Form In Me.MdiChildren
            child.Close()
        Next
        My.Settings.LangVal = ("el-GR")
        My.Settings.Save()
        W_AppLang = 1
        ApplyLocale("el-GR")
        Text = Text & "  Ver. " & My.Application.Info.Version.ToString()
        If OperateInDemo Then Text = Text & "                                        -->     IN DEMO OPERATION     <--"

    End Sub

    ''' <summary>
    ''' English counterpart of the Greek handler, with the same steps in the same order.
    ''' </summary>
    Private Sub MenuItem_50_EN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_50_EN.Click

        Dim result As Integer = MessageBox.Show("Do you want to change the application's language ?", _
                                "ORGANON_ANALYSIS_Lite", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question)
        If result = DialogResult.No Then Exit Sub

        For Each child As Form In Me.MdiChildren
            child.Close()
        Next


        My.Settings.LangVal = ("en-US")
        My.Settings.Save()

        W_AppLang = 2
        ApplyLocale("en-US")
        Text = Text & "  Ver. " & My.Application.Info.Version.ToString()
        If OperateInDemo Then Text = Text & "                                        -->     IN DEMO OPERATION     <--"
    End Sub

    ''' <summary>
    ''' Opens the manual for the current language through the system's default handler for the
    ''' address.
    ''' </summary>
    Private Sub MenuItem_105_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_105.Click

        Dim com As String

        If W_AppLang = 1 Then
            com = "http://www.vendor-site.example/OrganonAnalysis_Lt_Gr.pdf"
        Else
            com = "http://www.vendor-site.example/OrganonAnalysis_Lt_En.pdf"
        End If

        Process.Start(com)

    End Sub

    ''' <summary>
    ''' Opens a new contact form as a child on each click, without checking for one already open.
    ''' </summary>
    Private Sub MenuItem_106_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_106.Click

        Dim pFrm As Form


        CurFrm = New FrmContact

        pFrm = CurFrm

        pFrm.MaximizeBox = False
        pFrm.FormBorderStyle = FormBorderStyle.FixedSingle
        pFrm.MdiParent = Me
        pFrm.StartPosition = FormStartPosition.Manual


        pFrm.Show()
        pFrm = Nothing

    End Sub

    ''' <summary>
    ''' Opens the online help page the same way the manual is opened.
    ''' </summary>
    Private Sub MenuItem_107_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_107.Click

        Dim com As String
        com = "http://www.vendor-site.example/OrgAnalHelp.html"
        Process.Start(com)


    End Sub


    ''' <summary>
    ''' The about box opens only while W_ABOUT is zero, and the counter is raised here.
    ''' </summary>
    Private Sub MenuItem_110_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_110.Click

        If W_ABOUT = 0 Then

            W_ABOUT = W_ABOUT + 1

            cur = New AboutBox

            cur.MdiParent = Me
            cur.Show()

        End If
    End Sub


    ''' <summary>
    ''' Acts once the box holds exactly 10 characters: W_Store becomes True only on an exact match
    ''' with W_KeyNum, and the box is cleared either way.
    ''' </summary>
    Private Sub KeyBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyBox.TextChanged

        If KeyBox.Text.Length = 10 Then

            If W_KeyNum = KeyBox.Text Then
                W_Store = True

            Else
                W_Store = False

            End If

            ' Clearing the box raises TextChanged again with length 0, which fails the length
            ' check and does nothing.
            KeyBox.Text = ""


        End If

    End Sub
End Class
