' Shows licence details for the application. On load it places the form, then reads the
' application name and processor id through Rd_AppParam, which scans the AppTbl table in the
' SQLite database. It fills user and email from shared values and writes the expiry date in the
' two licence boxes according to W_Status. An empty application name closes the form straight
' after a message.
Imports System.Resources
Imports System.ComponentModel
Public Class FrmLicns
    Dim RM As New ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(FrmLicns).Assembly)
    Private Sub FrmLicns_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Dim r As Rectangle = SystemInformation.WorkingArea
        Dim x As Integer = CInt(r.Left + (r.Width - Me.Width) / 2)
        ' Uses twice the form height, so the form sits above centre: a working area 1000 high and
        ' a form 300 high give Top + 200 instead of Top + 350.
        Dim y As Integer = CInt(r.Top + (r.Height - 2 * Me.Height) / 2)
        Me.Location = New Point(x, y)
        Me.MaximizeBox = False

        '************************* Παράμετροι ******************************
        Dim AppName As String
        AppName = Rd_AppParam("app_name")
        ' Rd_AppParam returns an empty string when no row's app_id matches the name.
        If AppName = "" Then
            MessageBox.Show(RM.GetString("Lcns01"), RM.GetString("Lcns00"))
            Me.Close()
        Else
            TxtAppName.Text = AppName
        End If

        TxtUser.Text = W_AppUser
        TxtEmail.Text = W_Email
        TxtPrsrId.Text = Rd_AppParam("cpu_id")


        Dim n As Integer
        Dim BackDate As String
        Dim Aa() As String
        Dim datepc As String
        BackDate = W_ExpDate
        Aa = BackDate.Split("/"c)
        n = Aa.Length - 1
        ' A short last part means the year came first, so the parts are reversed: "2025/06/30"
        ' becomes "30/06/2025", while "30/06/2025" is kept. The date needs at least three parts.
        If Aa(n).Length < 3 Then
            datepc = Aa(n) & "/" & Aa(n - 1) & "/" & Aa(n - 2)
        Else
            datepc = W_ExpDate
        End If

        ' Any other status leaves both licence boxes unchanged. Status 110 marks the second box as
        ' expired.
        Select Case W_Status
            Case 100
                TxtLsncApp.Text = datepc
                TxtLsncBiblio.Text = datepc
            Case 110
                TxtLsncApp.Text = datepc
                TxtLsncBiblio.Text = "Έληξε"
            Case 120
                TxtLsncApp.Text = datepc
                TxtLsncBiblio.Text = datepc
        End Select


    End Sub

#Region "User Functions"
    Public Function Rd_AppParam(ByVal paramName As String) As String
        Dim Conn As SQLite.SQLiteConnection
        Dim Comm As SQLite.SQLiteCommand
        Dim sqlquery As String
        Dim Id As Integer
        Dim returnval As String
        Dim varname As String

        On Error GoTo PROC_ERR

        Conn = New SQLite.SQLiteConnection(StdDirSqlite)
        Comm = New SQLite.SQLiteCommand
        Id = 0
        returnval = ""
        varname = ""
        ' ****************************************************************************
        sqlquery = "SELECT * FROM AppTbl "
        ' ****************************************************************************
        Conn.Open()
        Comm.CommandText = sqlquery
        Comm.Connection = Conn
        Dim dtr As SQLite.SQLiteDataReader = Comm.ExecuteReader()

        ' Reads every row without stopping at a match, so if app_id is repeated, the last matching
        ' row wins.
        While dtr.Read
            varname = CheckDBNull(dtr.Item("app_id"), enumObjectType.StrType)
            If varname = paramName Then
                returnval = CheckDBNull(dtr.Item("app_val"), enumObjectType.StrType)
            End If
        End While

        '****************************** Κλείσιμο Sql *******************************
        Conn.Close()
        Rd_AppParam = returnval
        Exit Function
        '****************************** Λάθος Sql ***********************************
PROC_ERR:
        ' On any error, shows the error number and text, then closes the connection.
        MessageBox.Show(Err.Number & "  " & Err.Description)
        Conn.Close()
        Rd_AppParam = 0
    End Function
#End Region

    Private Sub BtnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub
End Class
