''' <summary>
''' Answers the message boxes the code under test shows, in order (OK once the answers run out),
''' and records their texts. Works while a modal loop runs.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    ''' <summary>Called once for each other modal window, to fill it in and close it.</summary>
    Public Property OnModal As Action(Of Form)
    Private ReadOnly _answers As Queue(Of DialogResult)
    Private ReadOnly _handled As New HashSet(Of Form)
    Private ReadOnly _timer As New Timer With {.Interval = 30}

    Public Sub New(ParamArray answers As DialogResult())
        _answers = New Queue(Of DialogResult)(answers)
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso _handled.Add(f) Then
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(_answers.Count > 0, _answers.Dequeue(), DialogResult.OK)
            ElseIf f.Modal AndAlso f.Visible AndAlso OnModal IsNot Nothing AndAlso _handled.Add(f) Then
                OnModal.Invoke(f)
            End If

        Next
    End Sub

    ''' <summary>The forms other than message boxes that are open now.</summary>
    Public Shared Function OpenForms() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name <> "MessageBoxForm").ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
        For Each f In OpenForms()
            f.Close()
        Next
    End Sub

End Class
