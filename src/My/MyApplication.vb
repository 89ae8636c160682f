Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Makes the OrgAnaLite_Menu window the form the application starts with.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.OrganonAnalysis_Lite_jalrolia.OrgAnaLite_Menu
        End Sub

    End Class

End Namespace
