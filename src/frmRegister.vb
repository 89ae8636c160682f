' A registration dialog that, on load, centres itself, quits if another copy of the program is
' running, builds the SQLite connection string and, when the AppTbl table exists, fills the user,
' processor and application boxes from it. On OK it validates the name and e-mail, then posts the
' registration details to a web script through WebBridge (RegisterMe, then ShowMessages). It then
' writes the user name and hardware id back into AppTbl. The Action field must be set before
' ShowMessages runs, because ShowMessages picks its branch from it. W_RegResult is true only after
' a full success.
Imports System.IO
Imports System.Data.SQLite
Imports System.Text.RegularExpressions

Public Class FrmRegister
    ''' <summary>
    ''' UpDate_AppTbl refuses to write while this path is empty, so Load must set it first.
    ''' </summary>
    Private W_SqliteFile As String = ""
    ''' <summary>
    ''' Built once in Load; every database method opens its own new connection from this string.
    ''' </summary>
    Private StdDirSqlite As String = ""
    ''' <summary>
    ''' Request type handed to WebBridge and used by ShowMessages to pick how the reply is judged.
    ''' </summary>
    Private Action As String
    Dim RM As New Resources.ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(FrmRegister).Assembly)

    Private Sub FrmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the form in the center of the Screen
        Dim screenArea As Rectangle = SystemInformation.WorkingArea
        ' The / gives a Double that is converted back to Integer, e.g. a 1920-wide area at left 0
        ' and an 800-wide form gives x = 560.
        Dim x As Integer = screenArea.Left + (screenArea.Width - Me.Width) / 2
        Dim y As Integer = screenArea.Top + (screenArea.Height - Me.Height) / 2
        Me.Location = New Point(x, y)
        ' Disables the MaximizeBox
        Me.MaximizeBox = False
        ' The count includes this process, so any value above 1 means another copy is already
        ' running.
        If CheckInstanceOfApp() > 1 Then
            Application.Exit()
            Me.Close()
        End If
        W_SqliteFile = Application.StartupPath & "\OrgAn_Lite.db3"
        ' W_Encrypt decides whether the connection string carries a Password key.
        If W_Encrypt Then
            StdDirSqlite = "Data Source=" & W_SqliteFile & ";New=True;Compress=True;Synchronous=Off;" & "Password=DB_PASSWORD_PLACEHOLDER"
        Else
            StdDirSqlite = "Data Source=" & W_SqliteFile & ";New=True;Compress=True;Synchronous=Off"
        End If
        ' Rd_AppTbl runs only when the table exists, since its SELECT would otherwise raise an
        ' error.
        If TestDBfile() Then
            Rd_AppTbl()
        End If
    End Sub

    Private Function CheckInstanceOfApp() As Integer
        Dim CurInst As String = Process.GetCurrentProcess().MainModule.ModuleName
        Dim CurInstNoExt As String = System.IO.Path.GetFileNameWithoutExtension(CurInst)
        ' Matching is by process name without extension, so any process with the same name is
        ' counted.
        Dim processes() As Process = Process.GetProcessesByName(CurInstNoExt)
        Return processes.Length
    End Function

    Private Function TestDBfile() As Boolean
        ' Any error jumps to Error1, which shows the description and reports False.
        On Error GoTo Error1
        Dim Conn As New SQLiteConnection(StdDirSqlite)
        Dim dbCmnd As New SQLiteCommand
        Dim fVal As String = ""

        Dim stmt As String
        Dim dbDr As SQLiteDataReader
        ' This query returns one row only when a table named AppTbl exists.
        stmt = "SELECT name FROM sqlite_master WHERE type='table' AND name='AppTbl'"

        Conn.Open()
        dbCmnd.CommandText = stmt
        dbCmnd.Connection = Conn
        dbDr = dbCmnd.ExecuteReader()

        If dbDr.HasRows Then
            dbDr.Close()
            Conn.Close()
            Return True
        Else
            MessageBox.Show(RM.GetString("MMmb06"), "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Conn.Close()
            Return False
        End If
Error1:
        MsgBox("Error: " & Err.Description)
        Return False
    End Function

    ''' <summary>
    ''' Reads every key/value row and routes the three known keys into text boxes, ignoring other
    ''' keys. It returns the app_val of the last row read, or "" for an empty table.
    ''' </summary>
    Private Function Rd_AppTbl()
        Dim Conn As New SQLiteConnection(StdDirSqlite)
        Dim dbCmnd As New SQLiteCommand
        Dim Fval As String = ""
        Dim Field1 As String = ""

        Dim stmt As String
        Dim dbDr As SQLiteDataReader
        stmt = "SELECT * FROM AppTbl "

        Conn.Open()
        dbCmnd.CommandText = stmt
        dbCmnd.Connection = Conn
        dbDr = dbCmnd.ExecuteReader()

        While dbDr.Read()
            Field1 = CStr(CheckDBNull(dbDr("app_id"), enumObjectType.StrType))
            Fval = CStr(CheckDBNull(dbDr("app_val"), enumObjectType.StrType))
            If Field1 = "user" Then
                TxtUser.Text = Fval
            End If
            If Field1 = "cpu_id" Then
                TxtPrsrId.Text = Fval
            End If
            If Field1 = "app_name" Then
                TxtAppName.Text = Fval
            End If
        End While
        Conn.Close()
        Return Fval
    End Function

    Public Function ValidateEmail(ByVal email As String) As Boolean
        ' Needs at least one non-@ character, an @, then at least one more character, so "a@b"
        ' passes while "@b" and "a@" fail.
        Dim RegexObj As New Regex("^(?<user>[^@]+)@(?<host>.+)$")
        Return RegexObj.Match(email).Success
    End Function

    ''' <summary>
    ''' Posts to the server first and updates the local table either way. A server failure shows
    ''' Reg02 and the result then depends only on the local update.
    ''' </summary>
    Private Function Registration() As Boolean
        Action = "WrtNewUsr"
        If RegisterMe() Then
            If UpDate_AppTbl() Then
                Return True
            Else
                MessageBox.Show(RM.GetString("Reg01"), "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Else
            MessageBox.Show(RM.GetString("Reg02"), "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If UpDate_AppTbl() Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' UPDATE only changes rows that already exist, so a missing 'user' or 'cpu_id' row is left
    ''' absent without error.
    ''' </summary>
    Private Function UpDate_AppTbl() As Boolean
        On Error GoTo Error1
        Dim Conn As New SQLiteConnection(StdDirSqlite)
        Dim dbCmnd As New SQLiteCommand

        If W_SqliteFile = "" Then Return False
        If TxtUser.Text = "N/A" Or TxtUser.Text = "" Then
            MessageBox.Show(RM.GetString("Reg03"), "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If TxteMail.Text = "N/A" Or TxtUser.Text = "" Then
            MessageBox.Show(RM.GetString("Reg04"), "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' The box is refreshed so that the stored value matches what the form displays.
        TxtPrsrId.Text = GetMACAddress()

        Conn.Open()
        dbCmnd.Connection = Conn

        Dim stmt As String = "UPDATE AppTbl SET app_val = @val WHERE app_id = 'user' "
        dbCmnd.CommandText = stmt
        dbCmnd.Parameters.AddWithValue("@val", TxtUser.Text)
        dbCmnd.ExecuteNonQuery()

        stmt = " UPDATE AppTbl SET app_val = @val WHERE app_id = 'cpu_id' "
        dbCmnd.CommandText = stmt
        ' Clearing avoids a second @val binding, so the new statement gets only the processor
        ' value.
        dbCmnd.Parameters.Clear()
        dbCmnd.Parameters.AddWithValue("@val", TxtPrsrId.Text)
        dbCmnd.ExecuteNonQuery()

        Conn.Close()
        Return True
Error1:
        MsgBox("Error: " & Err.Description)
        Return False
    End Function

    Private Function RegisterMe() As Boolean
        ' AddMonths clamps to the month's last day when the target month is shorter.
        Dim expday As String = Date.Today.AddMonths(1).ToString("yyyy/MM/dd")

        Action = "WrtNewUsr"
        ' Pairs are joined with &, and ShowMessages prefixes "view=", so the posted body starts
        ' "view=&stat=100&appuser=...".
        Dim data As String = "&stat=100"

        data = data & "&appuser=" & TxtUser.Text
        data = data & "&winuser=" & GetUsr()
        data = data & "&email=" & TxteMail.Text
        data = data & "&appname=" & TxtAppName.Text
        data = data & "&snum=" & GetMACAddress()
        data = data & "&macaddr=" & GetProcessorId()
        data = data & "&license=" & "0"
        data = data & "&expdate=" & expday
        Return ShowMessages(data)
    End Function

    ''' <summary>
    ''' For WrtNewUsr and UpdtUsr, success needs both a connection and a reply containing
    ''' "Successful". DispAllUsrs returns True whether or not it connects, and any other action
    ''' returns True.
    ''' </summary>
    Private Function ShowMessages(ByVal View As String) As Boolean
        Dim MsgRcvd As String
        Dim WebConn As New WebBridge
        With WebConn
            .URL = W_WebSite & "/regusers_jalrolia.php"
            ' DbName is set only for this prefix; otherwise WebBridge keeps its own value.
            If W_PreFix = "hzeysi" Then .DbName = W_PreFix & "_regdb"
            .TblName = "regtable"
            .Action = Action
            .PostData = "view=" & View
            Select Case Action
                Case "WrtNewUsr", "UpdtUsr"
                    If .Connect Then
                        MsgRcvd = .XMLResponse
                        If MsgRcvd.Contains("Successful") Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Case "DispAllUsrs"
                    If .Connect Then
                        Return True
                    End If
            End Select
        End With
        Return True
    End Function

    Public Function GetUsr() As String
        Dim usrName As String
        usrName = Environment.UserName
        Return usrName
    End Function

    ''' <summary>
    ''' Returns the app_val of the last app_name row, "" if none exists, or "Error in AppName" after
    ''' any error.
    ''' </summary>
    Private Function Get_AppName() As String
        Dim Conn As New SQLiteConnection(StdDirSqlite)
        Dim dbCmnd As New SQLiteCommand
        Dim stmt As String
        Dim Fval As String = ""
        Dim dbDr As SQLiteDataReader
        On Error GoTo Error1
        stmt = "SELECT * FROM AppTbl WHERE app_id='app_name'"
        Conn.Open()
        dbCmnd.CommandText = stmt
        dbCmnd.Connection = Conn
        dbDr = dbCmnd.ExecuteReader()

        While dbDr.Read()
            Fval = CStr(CheckDBNull(dbDr("app_val"), enumObjectType.StrType))
        End While
        Conn.Close()
        Return Fval
Error1:
        Conn.Close()
        Return "Error in AppName"
    End Function

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        ' Disabled to stop repeat clicks while the request runs; every exit path re-enables it.
        BtnOK.Enabled = False
        ' Reset so the flag reflects only this attempt.
        W_RegResult = False
        ' Only an empty or single-space name is rejected; two spaces pass.
        If TxtUser.Text = " " Or TxtUser.Text = "" Then
            MessageBox.Show(RM.GetString("Reg03"), "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            BtnOK.Enabled = True
            Exit Sub
        End If
        If TxteMail.Text = " " Or TxteMail.Text = "" Then
            MessageBox.Show(RM.GetString("Reg04"), "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            BtnOK.Enabled = True
            Exit Sub
        End If
        If Not ValidateEmail(TxteMail.Text) Then
            MessageBox.Show(RM.GetString("Reg04"), "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            BtnOK.Enabled = True
            Exit Sub
        End If
        ' On success the flag is set, Reg05 is shown and the form closes; otherwise Registration
        ' has already shown its own message.
        If Registration() Then
            W_RegResult = True
            MessageBox.Show(RM.GetString("Reg05"), "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
        BtnOK.Enabled = True
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub
End Class
