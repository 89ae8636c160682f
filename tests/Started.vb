Imports System.Linq
Imports System.Reflection
Imports OrganonAnalysis_Lite_jalrolia.Global

''' <summary>
''' Tries of the jobs begin behind the licence check: the main window is made as the program makes
''' it, but its Load (the start path, which the licence stand-in always ends) is taken off, and what
''' Load leaves behind for a granted licence is set here.
''' </summary>
Friend Module Started

    ''' <summary>The program's own strings, as every window's RM reads them.</summary>
    Friend ReadOnly RM As New Resources.ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(OrgAnaLite_Menu).Assembly)

    Friend Function Items(list As ListBox) As String()
        Return list.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray()
    End Function

    Friend Function MainWindow(Optional status As Integer = 120, Optional lang As Integer = 1) As OrgAnaLite_Menu
        For Each left As Form In Application.OpenForms.Cast(Of Form).ToList() ' what earlier tries left open
            left.Dispose()
        Next
        Dim main As New OrgAnaLite_Menu
        ' The program's default instance, as its start makes it (FrmLiteRepertory names it).
        Dim forms = GetType(OrgAnaLite_Menu).Assembly.GetType("OrganonAnalysis_Lite_jalrolia.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        forms.GetType().GetField("m_OrgAnaLite_Menu").SetValue(forms, main)
        RemoveHandler main.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), main, "MainMenu_Load"), EventHandler)
        W_AppLang = lang
        Call GetType(OrgAnaLite_Menu).GetMethod("ApplyLocale", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {If(lang = 1, "el-GR", "en-US")})
        main.ReadConfigFile("")
        UseDatabases()
        Call GetType(OrgAnaLite_Menu).GetMethod("Rd_AppTbl", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, Nothing)
        W_Status = status
        W_ExpDate = Today.AddDays(30).ToString("yyyy/MM/dd")
        W_DaysExpired = False
        main.Show()
        main.TimerStatus.Start()
        Return main
    End Function

    Friend Sub UseDatabases()
        W_SqliteFile = Application.StartupPath & "\OrgAn_Lite.db3"
        W_SqlitePerson = Application.StartupPath & "\Person.db3"
        StdDirSqlite = "Data Source=" & W_SqliteFile & ";New=True;Compress=True;Synchronous=Off;Password=DB_PASSWORD_PLACEHOLDER"
        SqlitePerson = "Data Source=" & W_SqlitePerson & ";New=True;Compress=True;Synchronous=Off;Password=DB_PASSWORD_PLACEHOLDER"
    End Sub

    ''' <summary>Runs a query on one of the program's databases and gives the first column of each row.</summary>
    Friend Function Query(connection As String, sql As String) As List(Of String)
        Dim rows As New List(Of String)
        Using conn As New System.Data.SQLite.SQLiteConnection(connection)
            conn.Open()
            Using cmd As New System.Data.SQLite.SQLiteCommand(sql, conn), r = cmd.ExecuteReader()
                While r.Read()
                    rows.Add(Convert.ToString(r(0)))
                End While
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>The open window of the given type, or Nothing.</summary>
    Friend Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function
End Module
