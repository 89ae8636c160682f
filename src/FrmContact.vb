''' <summary>
''' Help -> contact: the maker's contact details, as the rest of the program gives them.
''' </summary>
Public Class FrmContact
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblContact As New Label
    Friend WithEvents BtnExit As New Button

    ''' <summary>
    ''' The language is chosen once, here in the constructor. W_AppLang = 1 gives the Greek title,
    ''' text and button, and any other value English, so a later change of language doesn't reach a
    ''' form already made.
    ''' </summary>
    Public Sub New()
        Name = "FrmContact"
        ClientSize = New Size(380, 150)
        LblContact.Location = New Point(12, 12)
        LblContact.Size = New Size(356, 90)
        BtnExit.Location = New Point(268, 112)
        BtnExit.Size = New Size(100, 26)
        If W_AppLang = 1 Then
            Text = "Επικοινωνία"
            LblContact.Text = "Για υποστήριξη επικοινωνήστε με το διαχειριστή" & vbCrLf
            BtnExit.Text = "Έξοδος"
        Else
            Text = "Contact"
            LblContact.Text = "For support please contact the administrator" & vbCrLf
            BtnExit.Text = "Exit"
        End If
        ' The first text ends in vbCrLf, so the email and web lines, appended in both languages,
        ' each start on a line of their own.
        LblContact.Text &= "email -> support@vendor-site.example" & vbCrLf & "web -> " & W_WebSite
        Controls.Add(LblContact)
        Controls.Add(BtnExit)
    End Sub

    Private Sub BtnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub
End Class
