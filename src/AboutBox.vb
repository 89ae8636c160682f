''' <summary>
''' An about dialog that, on load, fills its caption and labels from the running assembly's
''' metadata, with Greek or English caption text chosen by the shared W_AppLang value; closing it by
''' any route, including the OK button, resets the shared W_ABOUT to 0.
''' </summary>
Public NotInheritable Class AboutBox
    Private Sub AboutBox_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed fires however the form is closed, so this reset happens on every close path.
        W_ABOUT = 0
    End Sub
    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True

        ' Set the title of the form.
        Dim applicationTitle As String
        ' An empty Title falls back to the assembly name with any extension removed.
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Only the value 1 selects Greek; every other value gives English.
        If W_AppLang = 1 Then
            Me.Text = String.Format("Σχετικά με την Εφαρμογή {0}", applicationTitle)
        Else
            Me.Text = String.Format("About the Application {0}", applicationTitle)
        End If

        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
