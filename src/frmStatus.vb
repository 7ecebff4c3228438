''' <summary>
''' Says that a connection to the server is being made.
''' </summary>
Public Class frmStatus
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        Dim lblStatus As New Label
        lblStatus.Dock = DockStyle.Fill
        lblStatus.TextAlign = ContentAlignment.MiddleCenter
        lblStatus.Text = "در حال اتصال به سرور ..."
        Controls.Add(lblStatus)
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(260, 60)
    End Sub
End Class
