Imports System.Linq
Imports OrganonAnalysis_Lite_jalrolia.Global

Public Class StartTests

    Private Shared Function Type(box As String, text As String) As Action(Of Form)
        ' BeginInvoke posts the work to the message loop, so it runs once the dialog is showing.
        ' It sets the named box and presses OK. Find(...)(0) throws when no such control exists.
        Return Sub(f) f.BeginInvoke(Sub()
                                        f.Controls.Find(box, True)(0).Text = text
                                        DirectCast(f, FrmRegister).BtnOK.PerformClick()
                                    End Sub)
    End Function

    <Fact>
    Public Sub Start_FirstTimeRegisters_SecondTimeGoesStraightToTheRefusal()
        UseDatabases()
        ' Emptying user and cpu_id makes the start take the first-registration path.
        Query(StdDirSqlite, "UPDATE AppTbl SET app_val = '' WHERE app_id IN ('user','cpu_id')")
        Dim licence As String = Nothing
        Dim register As Action(Of Form) = Sub(f) f.BeginInvoke(Sub()
                                                                  Dim reg = DirectCast(f, FrmRegister)
                                                                  reg.TxteMail.Text = "maria@example.org"
                                                                  reg.BtnOK.PerformClick()
                                                              End Sub)
        ' The answers are used in order. The first DialogResult answers the first message box. The
        ' registration dialog is then worked each time it is on top again: with a blank user, a
        ' named user, a short email and finally a full email. Reg03 and Reg04 are thus both seen.
        Using ui As New Ui(DialogResult.OK, Type("TxtUser", ""), Type("TxtUser", "Maria"), Type("TxteMail", "maria"), register)
            ' This runs before each message is recorded, so it catches the licence window's fields
            ' while that window is still open.
            ui.OnMessage = Sub()
                               Dim l = Opened(Of FrmLicns)()
                               If l IsNot Nothing Then licence = l.TxtAppName.Text & "|" & l.TxtPrsrId.Text
                           End Sub
            Application.Run(New OrgAnaLite_Menu)
            cur.Dispose() ' the registration dialog, so that no window is left to the finalizer
            Dim culture = Threading.Thread.CurrentThread.CurrentUICulture
            Assert.Contains(rm.GetString("MMmb02", culture), ui.Seen)
            Assert.Contains(rm.GetString("Reg03", culture), ui.Seen)
            Assert.Contains(rm.GetString("Reg04", culture), ui.Seen)
            Assert.StartsWith("Η Εφαρμογή δεν Λειτουργεί.", ui.Seen.Last())
        End Using
        ' Sorting by app_id descending puts user before cpu_id. Registration must have stored both
        ' the name and the MAC address.
        Assert.Equal({"Maria", GetMACAddress()}, Query(StdDirSqlite, "SELECT app_val FROM AppTbl WHERE app_id IN ('user','cpu_id') ORDER BY app_id DESC"))
        Assert.Equal("OrgAnaLite|" & GetMACAddress(), licence)

        ' With registration stored, a second start skips the dialog and shows only the refusal.
        Using ui As New Ui()
            Application.Run(New OrgAnaLite_Menu)
            Assert.Single(ui.Seen)
            Assert.StartsWith("Η Εφαρμογή δεν Λειτουργεί.", ui.Seen(0))
        End Using
    End Sub

    <Fact>
    Public Sub Start_WithoutItsConfigFileSaysSoAndGoesNoFurther()
        Dim cfg As String = IO.Path.Combine(Application.StartupPath, "Application.cfg")
        ' The config file is moved aside, and Finally puts it back even when an assertion fails.
        IO.File.Move(cfg, cfg & ".kept")
        ' An unchanged W_Status afterwards shows that the start stopped before the licence step.
        W_Status = 120
        Try
            Using ui As New Ui()
                Application.Run(New OrgAnaLite_Menu)
                Assert.Equal({RM.GetString("MMmb08", Threading.Thread.CurrentThread.CurrentUICulture)}, ui.Seen)
            End Using
            Assert.Equal(120, W_Status) ' no licence was asked for
        Finally
            IO.File.Move(cfg & ".kept", cfg)
        End Try
    End Sub
End Class

Public Class LicenceAndRegisterTests

    <Fact>
    Public Sub FrmLicns_FillsTheExpiryBoxesByStatus()
        UseDatabases()
        W_ExpDate = "2027/01/31"
        ' Each tuple holds a status, the expected application expiry and the expected bibliography
        ' expiry. Status 110 shows "Έληξε" for the bibliography, and 0 leaves both boxes empty.
        For Each c In {(100, "31/01/2027", "31/01/2027"), (110, "31/01/2027", "Έληξε"), (120, "31/01/2027", "31/01/2027"), (0, "", "")}
            W_Status = c.Item1
            Using f As New FrmLicns
                f.Show()
                Assert.Equal("OrgAnaLite", f.TxtAppName.Text)
                Assert.Equal(c.Item2, f.TxtLsncApp.Text)
                Assert.Equal(c.Item3, f.TxtLsncBiblio.Text)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub FrmRegister_RefusesABlankNameAndAnEmailWithoutUserOrHost()
        UseDatabases()
        Dim reg As New FrmRegister
        ' ValidateEmail accepts only text that has something both before and after the "@".
        Assert.True(reg.ValidateEmail("a@b"))
        Assert.False(reg.ValidateEmail("@b"))
        Assert.False(reg.ValidateEmail("a@"))
        Using ui As New Ui()
            reg.Show()
            ' A name of only a space counts as blank and gives Reg03. An empty email gives Reg04,
            ' and W_RegResult stays False.
            reg.TxtUser.Text = " "
            reg.BtnOK.PerformClick()
            reg.TxtUser.Text = "Nikos"
            reg.TxteMail.Text = ""
            reg.BtnOK.PerformClick()
            Assert.Equal({rm.GetString("Reg03"), rm.GetString("Reg04")}, ui.Seen)
            Assert.False(W_RegResult)
            reg.Close()
        End Using
    End Sub
End Class
