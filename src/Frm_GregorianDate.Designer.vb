<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_GregorianDate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtShamsi As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Btn_ConvertToShamsi As System.Windows.Forms.Button
    Friend WithEvents Btn_ConvertToMiladi As System.Windows.Forms.Button
    Friend WithEvents TxtMiladi As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Frm_GregorianDate))
        Me.TxtShamsi = New System.Windows.Forms.TextBox
        Me.Btn_ConvertToShamsi = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Btn_ConvertToMiladi = New System.Windows.Forms.Button
        Me.TxtMiladi = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'TxtShamsi
        '
        Me.TxtShamsi.BackColor = System.Drawing.Color.AliceBlue
        Me.TxtShamsi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtShamsi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TxtShamsi.Location = New System.Drawing.Point(160, 8)
        Me.TxtShamsi.MaxLength = 10
        Me.TxtShamsi.Name = "TxtShamsi"
        Me.TxtShamsi.Size = New System.Drawing.Size(93, 21)
        Me.TxtShamsi.TabIndex = 1
        Me.TxtShamsi.Text = ""
        Me.TxtShamsi.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Btn_ConvertToShamsi
        '
        Me.Btn_ConvertToShamsi.Font = New System.Drawing.Font("Zar", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Btn_ConvertToShamsi.Location = New System.Drawing.Point(6, 77)
        Me.Btn_ConvertToShamsi.Name = "Btn_ConvertToShamsi"
        Me.Btn_ConvertToShamsi.Size = New System.Drawing.Size(128, 24)
        Me.Btn_ConvertToShamsi.TabIndex = 4
        Me.Btn_ConvertToShamsi.Text = "تبديل ميلادي به شمسي"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Zar", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Yellow
        Me.Label1.Location = New System.Drawing.Point(96, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "تاريخ شمسي"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Zar", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Yellow
        Me.Label2.Location = New System.Drawing.Point(96, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "تاريخ ميلادي"
        '
        'Btn_ConvertToMiladi
        '
        Me.Btn_ConvertToMiladi.Font = New System.Drawing.Font("Zar", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Btn_ConvertToMiladi.Location = New System.Drawing.Point(142, 77)
        Me.Btn_ConvertToMiladi.Name = "Btn_ConvertToMiladi"
        Me.Btn_ConvertToMiladi.Size = New System.Drawing.Size(128, 24)
        Me.Btn_ConvertToMiladi.TabIndex = 5
        Me.Btn_ConvertToMiladi.Text = "تبديل شمسي به ميلادي"
        '
        'TxtMiladi
        '
        Me.TxtMiladi.BackColor = System.Drawing.Color.AliceBlue
        Me.TxtMiladi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMiladi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TxtMiladi.Location = New System.Drawing.Point(160, 40)
        Me.TxtMiladi.MaxLength = 10
        Me.TxtMiladi.Name = "TxtMiladi"
        Me.TxtMiladi.Size = New System.Drawing.Size(93, 21)
        Me.TxtMiladi.TabIndex = 3
        Me.TxtMiladi.Text = ""
        Me.TxtMiladi.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Frm_GregorianDate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 19)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(272, 109)
        Me.Controls.Add(Me.TxtMiladi)
        Me.Controls.Add(Me.TxtShamsi)
        Me.Controls.Add(Me.Btn_ConvertToMiladi)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Btn_ConvertToShamsi)
        Me.Controls.Add(Me.Label2)
        Me.Font = New System.Drawing.Font("Zar", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "Frm_GregorianDate"
        Me.Opacity = 0.94
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "تبديل تاريخ"
        Me.ResumeLayout(False)

    End Sub
End Class
