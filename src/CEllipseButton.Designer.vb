Partial Class CEllipseButton
    Inherits System.Windows.Forms.Button

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents odButton As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        AddHandler Me.Paint, New System.Windows.Forms.PaintEventHandler(AddressOf Me.odButton_Paint)
        AddHandler Me.SizeChanged, New System.EventHandler(AddressOf Me.odButton_SizeChanged)
        AddHandler Me.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.odButton_MouseDown)
        AddHandler Me.MouseUp, New System.Windows.Forms.MouseEventHandler(AddressOf Me.odButton_MouseUp)
    End Sub

End Class
