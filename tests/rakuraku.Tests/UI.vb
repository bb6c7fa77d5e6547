Imports System.Linq
Imports System.Reflection
Imports System.Threading

' Test helper: drives the program's forms on the test thread. A WinForms Timer, which ticks in
' every modal loop and in Pump, answers Mono's message boxes (recording their text) and runs
' the actions queued for dialogs, so no test hangs on a ShowDialog.
<SetUpFixture>
Public Class UI
    Public Shared ReadOnly Messages As New List(Of String)
    Private Shared ReadOnly answers As New Queue(Of DialogResult)
    Private Shared ReadOnly actions As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private Shared ReadOnly handled As New HashSet(Of Form)
    Private Shared WithEvents timer As System.Windows.Forms.Timer

    ' Each test starts with no window open, no files of the program's and no login state.
    Public Shared Sub Reset()
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Messages.Clear() : answers.Clear() : actions.Clear() : handled.Clear()
        File.Delete(ProgramFile(pubIniFileName))
        File.Delete(ProgramFile(pubSyouhinFileName))
        pubRID = "" : pubRPS = "" : pubUID = "" : pubUPS = "" : pubSkip1 = "" : pubSkip2 = "" : pubShop_bid = ""
        If timer Is Nothing Then
            timer = New System.Windows.Forms.Timer With {.Interval = 30}
            timer.Start()
        End If
    End Sub

    Public Shared Function ProgramFile(name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function

    ' The next message boxes get these answers in turn; after them OK, or Yes where it asks.
    Public Shared Sub Answer(ParamArray results() As DialogResult)
        For Each r In results
            answers.Enqueue(r)
        Next
    End Sub

    ' Runs action once on the first shown form of type T.
    Public Shared Sub OnForm(Of T As Form)(action As Action(Of T))
        actions.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(DirectCast(f, T))))
    End Sub

    Public Shared Function Pump(condition As Func(Of Boolean), Optional seconds As Double = 15) As Boolean
        Dim limit = DateTime.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(10)
        Loop While DateTime.Now < limit
        Return condition()
    End Function

    Public Shared Function LastMessage() As String
        Return If(Messages.Count = 0, "", Messages(Messages.Count - 1))
    End Function

    Private Shared Sub Tick(sender As Object, e As EventArgs) Handles timer.Tick
        handled.RemoveWhere(Function(f) f.IsDisposed OrElse Not f.Visible)
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If f.IsDisposed OrElse handled.Contains(f) OrElse Not f.Visible Then Continue For
            Dim t = f.GetType()
            If t.Name = "MessageBoxForm" Then
                handled.Add(f)
                Messages.Add(CStr(t.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim buttons = CType(t.GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                f.DialogResult = If(answers.Count > 0, answers.Dequeue(), If(buttons = MessageBoxButtons.OK, DialogResult.OK, DialogResult.Yes))
                Return
            End If
            ' The action runs after this tick: Mono does not tick a timer again inside its own
            ' tick, and what the action opens (a message box) must be answered by a later tick.
            Dim i = actions.FindIndex(Function(a) a.Key.IsInstanceOfType(f))
            If i >= 0 Then
                Dim action = actions(i).Value
                actions.RemoveAt(i)
                handled.Add(f)
                ' A dialog that the action closes may be shown again before the next tick.
                AddHandler f.FormClosed, Sub() handled.Remove(f)
                f.BeginInvoke(action, f)
                Return
            End If
        Next
    End Sub

    <OneTimeTearDown>
    Public Sub Finish()
        Reset()
    End Sub
End Class
