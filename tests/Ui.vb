Imports System.Linq
Imports System.Reflection

''' <summary>
''' Answers the modal windows a job opens, in turn. A message box takes the next answer if it is a
''' DialogResult, else OK; its text is kept in Seen and OnMessage is called first. Any other modal
''' window (the program's own dialogs) takes the next answer: an Action(Of Form) that works it
''' (each time it is on top again), or a DialogResult that closes it (Cancel with none left).
''' </summary>
Public NotInheritable Class Ui
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Public OnMessage As Action
    Private ReadOnly Answers As New Queue(Of Object)
    Private WithEvents Clock As New Timer With {.Interval = 50}
    Private LastWorked As Form
    Private LastTime As Date

    Public Sub New(ParamArray answers As Object())
        For Each a As Object In answers
            Me.Answers.Enqueue(a)
        Next
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing Then Return
        Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If text IsNot Nothing Then
            If f.Tag IsNot Nothing Then Return
            f.Tag = Me
            If OnMessage IsNot Nothing Then OnMessage()
            Seen.Add(CStr(text.GetValue(f)))
            f.DialogResult = If(Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is DialogResult, DirectCast(Answers.Dequeue(), DialogResult), DialogResult.OK)
        ElseIf f IsNot LastWorked OrElse Now > LastTime.AddMilliseconds(400) Then
            LastWorked = f
            LastTime = Now
            Dim answer As Object = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Cancel)
            If TypeOf answer Is DialogResult Then f.DialogResult = DirectCast(answer, DialogResult) Else DirectCast(answer, Action(Of Form))(f)
        End If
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
