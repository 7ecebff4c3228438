''' <summary>
''' Answers the message boxes that a call opens on this thread, keeping the caption and text of
''' each. Mono's message box is a Form of its own; its text is read from the form's field.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly pAnswer As DialogResult
    Private ReadOnly pAnswered As New HashSet(Of Form)
    Private WithEvents pTimer As New Timer With {.Interval = 50}

    Public Sub New(ByVal aAnswer As DialogResult)
        pAnswer = aAnswer
        pTimer.Start()
    End Sub

    Private Sub pTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles pTimer.Tick
        For Each aForm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If aForm.GetType().Name = "MessageBoxForm" AndAlso aForm.Visible AndAlso pAnswered.Add(aForm) Then
                Dim aField = aForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(aForm.Text & ": " & CStr(aField.GetValue(aForm)))
                aForm.DialogResult = pAnswer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pTimer.Stop()
        pTimer.Dispose()
    End Sub
End Class
