''' <summary>
''' Shows the program's title and version.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        Dim lblTitle As New Label
        lblTitle.Dock = DockStyle.Fill
        lblTitle.TextAlign = ContentAlignment.MiddleCenter
        ' The label has two lines: the title from the assembly's title attribute, taken through
        ' AssemblyInfo, then the assembly version in its four numbered parts.
        lblTitle.Text = New AssemblyInfo().Title & vbCrLf & GetType(frmAbout).Assembly.GetName().Version.ToString()
        Controls.Add(lblTitle)
        Text = "About"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 120)
    End Sub
End Class
