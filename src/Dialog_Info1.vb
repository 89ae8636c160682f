''' <summary>
''' Shown by Web_update.NewVersion when a newer version is published: OK opens the address
''' where it is to be had (Web_update.Downuri), Cancel closes.
''' </summary>
Public Class Dialog_Info1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach the click handlers to these
    ''' buttons.
    ''' </summary>
    Friend WithEvents LblInfo As New Label
    Friend WithEvents OK_Button As New Button
    Friend WithEvents Cancel_Button As New Button

    ''' <summary>
    ''' AcceptButton makes Enter click OK, so Enter also opens the address; CancelButton makes Esc
    ''' click Cancel.
    ''' </summary>
    Public Sub New()
        Name = "Dialog_Info1"
        Text = "ORGANON ANALYSIS Lite"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(380, 120)
        LblInfo.Location = New Point(12, 12)
        LblInfo.Size = New Size(356, 60)
        OK_Button.Location = New Point(162, 84)
        OK_Button.Size = New Size(100, 26)
        OK_Button.Text = "OK"
        Cancel_Button.Location = New Point(268, 84)
        Cancel_Button.Size = New Size(100, 26)
        Cancel_Button.Text = "Cancel"
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
        Controls.AddRange(New Control() {LblInfo, OK_Button, Cancel_Button})
    End Sub

    ''' <summary>
    ''' W_AppLang = 1 picks the Greek text and any other value the English. Downuri is read here, at
    ''' Load, so it must hold the address before the dialog is shown.
    ''' </summary>
    Private Sub Dialog_Info1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If W_AppLang = 1 Then
            LblInfo.Text = "Υπάρχει νέα έκδοση στη διεύθυνση:" & vbCrLf & Web_update.Downuri
        Else
            LblInfo.Text = "A new version is available at:" & vbCrLf & Web_update.Downuri
        End If
    End Sub

    ''' <summary>
    ''' If Process.Start throws, as it does under Mono in the tests, the dialog neither sets
    ''' DialogResult nor closes.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Process.Start(Web_update.Downuri)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
