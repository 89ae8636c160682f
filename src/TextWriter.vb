Public Class TextWriter

    Private Sub TextWriter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'working area (also useful: ScreenArea)
        Dim workingArea As Rectangle = SystemInformation.WorkingArea

        'calculate X and Y for form to be centered on WorkingArea
        Dim x As Integer = workingArea.Left + (workingArea.Width - Me.Width) / 2
        ' "/" gives a Double that is rounded on assignment. A form larger than the working area
        ' gets a position before its left or top edge.
        Dim y As Integer = workingArea.Top + (workingArea.Height - Me.Height) / 2

        'set form location to X and Y
        Me.Location = New Point(x, y)

        Me.MaximizeBox = False
        TxtPerigrafi.Text = W_TxtWriter

    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        ' W_TxtWriter is updated only through Return, so closing the window any other way discards
        ' the edits.
        W_TxtWriter = TxtPerigrafi.Text
        Me.Close()

    End Sub
End Class
