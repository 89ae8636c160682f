Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Net
Imports OrganonAnalysis_Lite_jalrolia.Global

Public Class MainWindowTests


    ''' <summary>
    ''' Switches the interface from Greek to English through the language menu. A No answer leaves
    ''' the open child in place. A Yes answer closes the children, saves "en-US" in the settings and
    ''' changes the menu captions. The Finally block and the closing steps put Greek back for the
    ''' other tests.
    ''' </summary>
    <Fact>
    Public Sub Language_SwitchAsksClosesTheChildrenAndSpeaksItUntilTheNextStart()
        Dim main = MainWindow(lang:=1)
        ' The Greek caption is kept so each language switch can be checked against it.
        Dim greek As String = main.MenuItem_14.Text
        Try
            ' One child window is opened here so that the No answer can be seen to keep it.
            main.MenuItem_106.PerformClick()
            Using New Ui(DialogResult.No)
                main.MenuItem_50_EN.PerformClick()
            End Using
            Assert.Single(main.MdiChildren)
            Using New Ui(DialogResult.Yes)
                main.MenuItem_50_EN.PerformClick()
            End Using
            ' The pump gives the children time to finish closing before MdiChildren is counted.
            Ui.Pump(200)
            Assert.Empty(main.MdiChildren)
            Assert.Equal("en-US", New OrganonAnalysis_Lite_jalrolia.My.MySettings().LangVal)
            Assert.NotEqual(greek, main.MenuItem_14.Text)
            ' With no patient chosen, the visits item shows MMmb09. The test expects the en-US
            ' text of that message, which shows that messages follow the new language straight
            ' away.
            W_PersonId = 0
            Using ui As New Ui()
                main.MenuItem_14a.PerformClick()
                Assert.Equal(RM.GetString("MMmb09", New CultureInfo("en-US")), ui.Seen.Single())
            End Using
            main.Close()
            ' The machine's address is written into cpu_id and a fresh main menu is run. Its last
            ' message must be the English text beginning "The Application Does Not Work", which
            ' shows that the saved language is used at the next start.
            Query(StdDirSqlite, "UPDATE AppTbl SET app_val = '" & GetMACAddress() & "' WHERE app_id = 'cpu_id'")
            Using ui As New Ui()
                Application.Run(New OrgAnaLite_Menu)
                Assert.StartsWith("The Application Does Not Work", ui.Seen.Last())
            End Using
        Finally
            ' El-GR is restored and saved in Finally, so the settings stay Greek even when an
            ' assertion above fails.
            OrganonAnalysis_Lite_jalrolia.My.MySettings.Default.LangVal = "el-GR"
            OrganonAnalysis_Lite_jalrolia.My.MySettings.Default.Save()
        End Try
        ' A new Greek window is switched back through the Greek item, and it must show the caption
        ' kept at the start.
        main = MainWindow(lang:=1)
        Using New Ui(DialogResult.Yes)
            main.MenuItem_50_GR.PerformClick()
        End Using
        Assert.Equal(greek, main.MenuItem_14.Text)
        main.Close()
    End Sub

    ''' <summary>
    ''' The window menu, the info-panel toggle, the key box and registration are all driven through
    ''' their menu items. Status 100 is passed so the licence window can be opened.
    ''' </summary>
    <Fact>
    Public Sub WindowMenu_ClosesAllCascadesShowsLicenceRegistrationPanelAndKey()
        Dim main = MainWindow(status:=100)
        main.MenuItem_106.PerformClick()
        main.MenuItem_45.PerformClick()
        Dim licence = Opened(Of FrmLicns)()
        ' The licence window shows W_ExpDate with its slash-separated parts in reverse order. For
        ' example, "a/b/c" is expected as "c/b/a".
        Assert.Equal(W_ExpDate.Split("/"c).Reverse(), licence.TxtLsncApp.Text.Split("/"c))
        main.MenuItem_44.PerformClick()
        ' Cascading the two open children (contact and licence) must leave them at different
        ' locations. Closing all then empties MdiChildren.
        Assert.NotEqual(main.MdiChildren(0).Location, main.MdiChildren(1).Location)
        main.MenuItem_42.PerformClick()
        Assert.Empty(main.MdiChildren)

        ' Each click toggles the info group box, so the first click hides it and the second shows
        ' it again.
        main.MenuItem_47.PerformClick()
        Assert.False(main.GrpBxInfo.Visible)
        main.MenuItem_47.PerformClick()
        Assert.True(main.GrpBxInfo.Visible)

        ' Typing the stored key number sets W_Store and empties the box. Any other text, such as
        ' ten digits, clears W_Store.
        main.KeyBox.Text = W_KeyNum
        Assert.True(W_Store)
        Assert.Equal("", main.KeyBox.Text)
        main.KeyBox.Text = "1234567890"
        Assert.False(W_Store)

        ' The register form is modal, so its answer is queued with BeginInvoke to run once the
        ' form's own message loop is running. It fills in the user and e-mail boxes and presses
        ' OK.
        Dim register As Action(Of Form) = Sub(f) f.BeginInvoke(Sub()
                                                                  Dim reg = DirectCast(f, FrmRegister)
                                                                  reg.TxtUser.Text = "Eleni"
                                                                  reg.TxteMail.Text = "eleni@example.org"
                                                                  reg.BtnOK.PerformClick()
                                                              End Sub)
        Using New Ui(register)
            main.MenuItem_45Reg.PerformClick()
        End Using
        cur.Dispose()
        ' A successful registration keeps the menu item enabled and writes the user name into the
        ' 'user' row of AppTbl.
        Assert.True(W_RegResult)
        Assert.True(main.MenuItem_45Reg.Enabled)
        Assert.Equal("Eleni", Query(StdDirSqlite, "SELECT app_val FROM AppTbl WHERE app_id = 'user'").Single())
        main.Close()
    End Sub

    <Fact>
    Public Sub UpdateCheck_ComparesThePublishedVersionAndReportsAServerThatIsDown()
        ' The published version file is rewritten before each update check, and its original text
        ' is written back in Finally.
        Dim published As String = Path.Combine(Application.StartupPath, "../../../../stubs/WebStub/bin/Release/net48/store/version.txt")
        Dim kept As String = File.ReadAllText(published)
        Dim main = MainWindow()
        Dim dialog As String = Nothing
        Try
            ' Every message box is answered OK. Any form that opens is recorded by name and
            ' cancelled, so the update dialog does not block the test.
            Using ui As New Ui(DialogResult.OK, New Action(Of Form)(Sub(f)
                                                                        dialog = f.Name
                                                                        f.DialogResult = DialogResult.Cancel
                                                                    End Sub))
                File.WriteAllText(published, "1.0.0.1")
                main.MenuItem_45UpDate.PerformClick()
                File.WriteAllText(published, "1.0.0.0")
                main.MenuItem_45UpDate.PerformClick()
                File.WriteAllText(published, "0.9.9.9")
                main.MenuItem_45UpDate.PerformClick()
                File.WriteAllText(published, "new")
                main.MenuItem_45UpDate.PerformClick()
                Assert.Equal("Dialog_Info1", dialog)
                Assert.Contains("version:1000", ui.Seen(0))
                Assert.Contains("version:1001", ui.Seen(0))
                Assert.StartsWith("Δεν υπάρχουν ενημερώσεις", ui.Seen(1))
                Assert.StartsWith("Δεν υπάρχουν ενημερώσεις", ui.Seen(2))
                Assert.DoesNotContain("version", ui.Seen(3))
            End Using
            Dim proxy = WebRequest.DefaultWebProxy
            ' A proxy on port 9 of the local machine makes the request fail, so the single message
            ' shown must not mention a version. The old proxy is put back before the assertion.
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:9")
            Using ui As New Ui()
                main.MenuItem_45UpDate.PerformClick()
                WebRequest.DefaultWebProxy = proxy
                Assert.DoesNotContain("version", ui.Seen.Single())
            End Using
        Finally
            File.WriteAllText(published, kept)
        End Try
        main.Close()
    End Sub

    ''' <summary>
    ''' Clicking the item of a window that is already open brings that window forward instead of
    ''' opening a second copy. Two children remain, and the repertory is the active one.
    ''' </summary>
    <Fact>
    Public Sub Menu_AWindowAlreadyOpenIsBroughtForward()
        Dim main = MainWindow()
        W_ORGANISNOS = 0 : W_LEXICO = 0
        main.MenuItem_11.PerformClick()
        main.MenuItem_18Lex.PerformClick()
        main.MenuItem_11.PerformClick()
        Assert.Equal(2, main.MdiChildren.Length)
        Assert.IsType(Of FrmLiteRepertory)(main.ActiveMdiChild)
        main.Close()
    End Sub

    ''' <summary>
    ''' Contact opens as an MDI child that shows the support address and the website. About opens
    ''' only once however often it is clicked, and it shows the product, version and company. After
    ''' OK, one click opens it again.
    ''' </summary>
    <Fact>
    Public Sub Help_ContactAndAboutOnceAtATime()
        Dim main = MainWindow()
        main.MenuItem_106.PerformClick()
        Dim contact = Opened(Of FrmContact)()
        Assert.Same(main, contact.MdiParent)
        Assert.Contains("support@vendor-site.example", contact.LblContact.Text)
        Assert.Contains(W_WebSite, contact.LblContact.Text)
        contact.BtnExit.PerformClick()
        main.MenuItem_110.PerformClick()
        main.MenuItem_110.PerformClick()
        Dim about = Assert.Single(Application.OpenForms.OfType(Of AboutBox)())
        Assert.Equal({"ORGANON ANALYSIS Lite", "Version 1.0.0.0", "jalrolia"}, {about.LabelProductName.Text, about.LabelVersion.Text, about.LabelCompanyName.Text})
        Assert.Contains("jalrolia", about.LabelCopyright.Text)
        Assert.Contains("repertory", about.TextBoxDescription.Text)
        about.OKButton.PerformClick()
        main.MenuItem_110.PerformClick()
        Assert.Single(Application.OpenForms.OfType(Of AboutBox)())
        main.Close()
    End Sub

    ''' <summary>
    ''' Exit asks before ending. The first click gets No and the window survives; the second gets
    ''' Yes and the window is disposed. The clicks are queued with BeginInvoke because
    ''' Application.Run only returns when the window ends.
    ''' </summary>
    <Fact>
    Public Sub Exit_AsksAndEndsOnlyOnYes()
        Dim main = MainWindow()
        Dim keptOnNo As Boolean
        Using New Ui(DialogResult.No, DialogResult.Yes)
            main.BeginInvoke(Sub()
                                 main.MenuItem_19.PerformClick()
                                 keptOnNo = Not main.IsDisposed
                                 main.MenuItem_19.PerformClick()
                             End Sub)
            Application.Run(main)
        End Using
        Assert.True(keptOnNo)
        Assert.True(main.IsDisposed)
    End Sub

    ''' <summary>
    ''' The status bar is given 1300 ms to refresh before each check. With no patient it shows the
    ''' Greek "none" label. After W_AppLang becomes 2 and a patient is set, it shows "PATIENT : "
    ''' followed by the surname, two spaces and the first name.
    ''' </summary>
    <Fact>
    Public Sub StatusBar_ShowsTimeUserAndPatientInTheWindowsLanguage()
        UseDatabases()
        Query(StdDirSqlite, "UPDATE AppTbl SET app_val = 'Maria' WHERE app_id = 'user'")
        W_PersonId = 0
        Dim main = MainWindow()
        Ui.Pump(1300)
        Assert.Equal("Maria", main.LblUser.Text)
        Assert.Equal("ΑΣΘΕΝΗΣ : ΚΑΝΕΙΣ", main.LblPasient.Text)
        Assert.Contains(Now.ToLongDateString(), main.LblDT.Text)
        W_AppLang = 2
        W_PersonId = 4
        W_LName = "PAPAS"
        W_FName = "Nikos"
        Ui.Pump(1300)
        Assert.Equal("PATIENT : PAPAS  Nikos", main.LblPasient.Text)
        W_PersonId = 0
        main.Close()
    End Sub

    ''' <summary>
    ''' Runs once for each language (1 and 2). Eight menu items open their windows, and BtnBiblio on
    ''' the repertory opens a ninth. W_PersonId is 1 during the clicks so that the patient-dependent
    ''' windows open too. Every control of every child must lie inside that child's client area.
    ''' </summary>
    <Fact>
    Public Sub ChildWindows_FromTheMenuHoldAllTheirControlsInTheirCascadedView()
        For Each lang In {1, 2}
            Dim main = MainWindow(lang:=lang)
            W_ORGANISNOS = 0 : W_PERSONS = 0 : W_VISITS = 0 : W_PdfDOCUMENTS = 0 : W_PDF_BOOKS = 0 : W_SUGGESTIONS = 0 : W_LEXICO = 0 : W_RMDY_DOCS = 0
            W_PersonId = 1
            For Each item In {main.MenuItem_11, main.MenuItem_14, main.MenuItem_14a, main.MenuItem_16, main.MenuItem_17_Suggestions, main.MenuItem_18_Info, main.MenuItem_18Lex, main.MenuItem_45}
                item.PerformClick()
                If item Is main.MenuItem_11 Then Opened(Of FrmLiteRepertory)().BtnBiblio.PerformClick()
            Next
            W_PersonId = 0
            Ui.Pump(200)
            Assert.Equal(9, main.MdiChildren.Length)
            For Each child In main.MdiChildren
                For Each c As Control In child.Controls
                    ' On failure, the message names the child, the control, its bounds and the
                    ' client size.
                    Assert.True(c.Right <= child.ClientSize.Width AndAlso c.Bottom <= child.ClientSize.Height, $"{child.Name}.{c.Name} {c.Bounds} in {child.ClientSize}")
                Next
            Next
            main.Close()
        Next
    End Sub
End Class
