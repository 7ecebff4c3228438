''' <summary>
''' Lists the captions of a caption query (a row each: the check in its first column, the caption in
''' its second, whatever they are named) with a check box each; OK sets ColumnString to the checked
''' captions as a select list.
''' </summary>
Public Class frmColumn
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstColumns As New CheckedListBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Public Sub New(ByVal aSql As String)
        MyBase.New()
        Dim dvColumns As DataView = cn.NewDataView(aSql)
        For Each aRow As DataRowView In dvColumns
            lstColumns.Items.Add(aRow(1).ToString, CBool(aRow(0)))
        Next
        lstColumns.CheckOnClick = True
        lstColumns.SetBounds(8, 8, 284, 300)
        btnOK.Text = "تاييد"
        btnOK.SetBounds(8, 316, 100, 28)
        btnCancel.Text = "انصراف"
        btnCancel.SetBounds(192, 316, 100, 28)
        btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {lstColumns, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        RightToLeft = RightToLeft.Yes
        Text = "انتخاب ستون ها"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 352)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim aColumns As String = ""
        For Each aCaption As String In lstColumns.CheckedItems
            If aColumns <> "" Then aColumns &= ","
            aColumns &= "[" & aCaption & "]"
        Next
        ColumnString = aColumns
        DialogResult = DialogResult.OK
    End Sub
End Class
