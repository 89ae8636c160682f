Imports System.Linq
Imports System.Reflection

''' <summary>
''' Answers the modal windows a job opens (message boxes and the program's own dialogs), in turn:
''' each answer is a DialogResult to close it with, or an Action(Of Form) that works the dialog.
''' With no answer left a window is closed with OK. Every message box's text is kept in Seen.
''' </summary>
Public NotInheritable Class Ui
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Object)
    Private WithEvents Clock As New Timer With {.Interval = 40}

    Public Sub New(ParamArray answers As Object())
        For Each a As Object In answers
            Me.Answers.Enqueue(a)
        Next
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse f.Tag Is Me Then Continue For
            f.Tag = Me
            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then Seen.Add(CStr(text.GetValue(f)))
            Dim answer As Object = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            If TypeOf answer Is DialogResult Then
                f.DialogResult = DirectCast(answer, DialogResult)
            Else
                DirectCast(answer, Action(Of Form))(f)
            End If
        Next
    End Sub

    ''' <summary>Lets the message loop run for a while (timers, shown windows).</summary>
    Public Shared Sub Pump(ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        Clock.Dispose()
    End Sub
End Class
