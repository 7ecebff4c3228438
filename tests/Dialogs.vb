''' <summary>
''' Answers the modal dialogs that a call opens on this thread, as a user would: message boxes
''' get Answer (their caption and text are kept), a file dialog gets Files typed into its
''' name box and Open (Nothing cancels it), page setup gets OK, and a print preview is closed after
''' its pages are counted. Mono's dialogs are forms of their own, read through their fields.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public Files As String
    Public PreviewPages As Integer = -1
    ''' <summary>How to answer the program's own dialogs, by form type name.</summary>
    Public ReadOnly Answers As New Dictionary(Of String, Action(Of Form))
    Public Answer As DialogResult
    Private ReadOnly pAnswered As New HashSet(Of Form)
    Private WithEvents pTimer As New Timer With {.Interval = 50}
    Private Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public Sub New(ByVal aAnswer As DialogResult, Optional ByVal aFiles As String = Nothing)
        Answer = aAnswer
        Files = aFiles
        pTimer.Start()
    End Sub

    Private Shared Function Field(ByVal aObject As Object, ByVal aType As Type, ByVal aName As String) As Object
        Return aType.GetField(aName, Flags).GetValue(aObject)
    End Function

    Private Sub pTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles pTimer.Tick
        pAnswered.RemoveWhere(Function(x) Not x.Visible)
        For Each aForm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not aForm.Visible OrElse pAnswered.Contains(aForm) Then Continue For
            If Answers.ContainsKey(aForm.GetType().Name) Then
                pAnswered.Add(aForm)
                Answers(aForm.GetType().Name)(aForm)
                Continue For
            End If
            Select Case aForm.GetType().Name
                Case "MessageBoxForm"
                    pAnswered.Add(aForm)
                    Texts.Add(aForm.Text & ": " & CStr(Field(aForm, aForm.GetType(), "msgbox_text")))
                    aForm.DialogResult = Answer
                Case "DialogForm"
                    Dim aOwner As Object = Field(aForm, aForm.GetType(), "owner")
                    Texts.Add(aOwner.GetType().Name)
                    ' A file dialog hides its form at once when answered, and shows the same form
                    ' again the next time it is opened.
                    If TypeOf aOwner Is FileDialog Then
                        If Files Is Nothing Then
                            GetType(FileDialog).GetMethod("OnClickCancelButton", Flags).Invoke(aOwner, {Nothing, EventArgs.Empty})
                        Else
                            CType(Field(aOwner, GetType(FileDialog), "fileNameComboBox"), ComboBox).Text = Files
                            GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Flags).Invoke(aOwner, {Nothing, EventArgs.Empty})
                        End If
                    Else
                        pAnswered.Add(aForm)
                        aForm.DialogResult = DialogResult.OK
                    End If
                Case "PrintPreviewDialog"
                    Dim aControl As PrintPreviewControl = CType(aForm, PrintPreviewDialog).PrintPreviewControl
                    Dim aPages As Array = CType(Field(aControl, GetType(PrintPreviewControl), "page_infos"), Array)
                    If aPages Is Nothing Then Continue For
                    pAnswered.Add(aForm)
                    PreviewPages = aPages.Length
                    aForm.Close()
            End Select
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pTimer.Stop()
        pTimer.Dispose()
    End Sub
End Class
