Imports System.Reflection

''' <summary>
''' A program's main form: keys pressed on it reach the handlers the library hangs on it.
''' </summary>
Friend Class Host : Inherits Form
    Sub Tekan(ByVal k As Keys)
        OnKeyDown(New KeyEventArgs(k))
    End Sub

    Sub Ketik(ByVal s As String)
        For Each ch In s
            OnKeyPress(New KeyPressEventArgs(ch))
        Next
    End Sub
End Class

''' <summary>
''' Answers the message boxes (they block under Mono) while a test runs: keeps each one's text and
''' presses the button given for it in turn, else its first button.
''' </summary>
Friend Class MsgBoxes : Implements IDisposable
    Friend ReadOnly Texts As New List(Of String)
    Private ReadOnly Answers As Queue(Of String)
    Private WithEvents Tm As New Timer With {.Interval = 50, .Enabled = True}

    Sub New(ByVal ParamArray answers() As String)
        Me.Answers = New Queue(Of String)(answers)
    End Sub

    Private Sub Tm_Tick(sender As Object, e As EventArgs) Handles Tm.Tick
        Dim t = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic)
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType Is t).ToArray
            Texts.Add(t.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
            Dim buttons As Button() = t.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
            Dim answer = If(Answers.Count > 0, Answers.Dequeue, Nothing)
            buttons.First(Function(b) b IsNot Nothing AndAlso (answer Is Nothing OrElse b.Text = answer)).PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tm.Dispose()
    End Sub
End Class

Friend Module Screens
    ''' <summary>
    ''' The open form with this title (the last one opened).
    ''' </summary>
    Function OpenForm(ByVal title As String) As Form
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Text = title)
    End Function

    ''' <summary>
    ''' The controls inside the form and its panels, nested ones too.
    ''' </summary>
    Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>
    ''' A JpDataInput box by its label (the n-th one with that label), or a button by its text.
    ''' </summary>
    Function Box(ByVal f As Form, ByVal label As String, Optional ByVal n As Integer = 0) As Control
        Return AllControls(f).Where(Function(c) label.Equals(c.Tag) OrElse (TypeOf c Is Button AndAlso c.Text = label)).ElementAt(n)
    End Function
End Module
