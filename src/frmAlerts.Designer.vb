Partial Class frmAlerts
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents grdAlertDetails As System.Windows.Forms.DataGrid
    Friend WithEvents pnlDetail As System.Windows.Forms.Panel
    Friend WithEvents pnlMaster As System.Windows.Forms.Panel
    Friend WithEvents grdAlerts As System.Windows.Forms.DataGrid
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAlerts))
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.pnlDetail = New System.Windows.Forms.Panel()
        Me.grdAlertDetails = New System.Windows.Forms.DataGrid()
        Me.pnlMaster = New System.Windows.Forms.Panel()
        Me.grdAlerts = New System.Windows.Forms.DataGrid()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlDetail.SuspendLayout()
        CType(Me.grdAlertDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMaster.SuspendLayout()
        CType(Me.grdAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuItem1
        '
        Me.MenuItem1.Enabled = CType(resources.GetObject("MenuItem1.Enabled"), Boolean)
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Shortcut = CType(resources.GetObject("MenuItem1.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem1.ShowShortcut = CType(resources.GetObject("MenuItem1.ShowShortcut"), Boolean)
        Me.MenuItem1.Text = resources.GetString("MenuItem1.Text")
        Me.MenuItem1.Visible = CType(resources.GetObject("MenuItem1.Visible"), Boolean)
        '
        'MenuItem2
        '
        Me.MenuItem2.Enabled = CType(resources.GetObject("MenuItem2.Enabled"), Boolean)
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Shortcut = CType(resources.GetObject("MenuItem2.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem2.ShowShortcut = CType(resources.GetObject("MenuItem2.ShowShortcut"), Boolean)
        Me.MenuItem2.Text = resources.GetString("MenuItem2.Text")
        Me.MenuItem2.Visible = CType(resources.GetObject("MenuItem2.Visible"), Boolean)
        '
        'MenuItem3
        '
        Me.MenuItem3.Enabled = CType(resources.GetObject("MenuItem3.Enabled"), Boolean)
        Me.MenuItem3.Index = -1
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2})
        Me.MenuItem3.Shortcut = CType(resources.GetObject("MenuItem3.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem3.ShowShortcut = CType(resources.GetObject("MenuItem3.ShowShortcut"), Boolean)
        Me.MenuItem3.Text = resources.GetString("MenuItem3.Text")
        Me.MenuItem3.Visible = CType(resources.GetObject("MenuItem3.Visible"), Boolean)
        '
        'MenuItem4
        '
        Me.MenuItem4.Enabled = CType(resources.GetObject("MenuItem4.Enabled"), Boolean)
        Me.MenuItem4.Index = -1
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        Me.MenuItem4.Shortcut = CType(resources.GetObject("MenuItem4.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem4.ShowShortcut = CType(resources.GetObject("MenuItem4.ShowShortcut"), Boolean)
        Me.MenuItem4.Text = resources.GetString("MenuItem4.Text")
        Me.MenuItem4.Visible = CType(resources.GetObject("MenuItem4.Visible"), Boolean)
        '
        'pnlDetail
        '
        Me.pnlDetail.AccessibleDescription = resources.GetString("pnlDetail.AccessibleDescription")
        Me.pnlDetail.AccessibleName = resources.GetString("pnlDetail.AccessibleName")
        Me.pnlDetail.Anchor = CType(resources.GetObject("pnlDetail.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pnlDetail.AutoScroll = CType(resources.GetObject("pnlDetail.AutoScroll"), Boolean)
        Me.pnlDetail.AutoScrollMargin = CType(resources.GetObject("pnlDetail.AutoScrollMargin"), System.Drawing.Size)
        Me.pnlDetail.AutoScrollMinSize = CType(resources.GetObject("pnlDetail.AutoScrollMinSize"), System.Drawing.Size)
        Me.pnlDetail.BackgroundImage = CType(resources.GetObject("pnlDetail.BackgroundImage"), System.Drawing.Image)
        Me.pnlDetail.Controls.Add(Me.grdAlertDetails)
        Me.pnlDetail.Dock = CType(resources.GetObject("pnlDetail.Dock"), System.Windows.Forms.DockStyle)
        Me.pnlDetail.Enabled = CType(resources.GetObject("pnlDetail.Enabled"), Boolean)
        Me.pnlDetail.Font = CType(resources.GetObject("pnlDetail.Font"), System.Drawing.Font)
        Me.pnlDetail.ImeMode = CType(resources.GetObject("pnlDetail.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pnlDetail.Location = CType(resources.GetObject("pnlDetail.Location"), System.Drawing.Point)
        Me.pnlDetail.Name = "pnlDetail"
        Me.pnlDetail.RightToLeft = CType(resources.GetObject("pnlDetail.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pnlDetail.Size = CType(resources.GetObject("pnlDetail.Size"), System.Drawing.Size)
        Me.pnlDetail.TabIndex = CType(resources.GetObject("pnlDetail.TabIndex"), Integer)
        Me.pnlDetail.Text = resources.GetString("pnlDetail.Text")
        Me.ToolTip1.SetToolTip(Me.pnlDetail, resources.GetString("pnlDetail.ToolTip"))
        Me.pnlDetail.Visible = CType(resources.GetObject("pnlDetail.Visible"), Boolean)
        '
        'grdAlertDetails
        '
        Me.grdAlertDetails.AccessibleDescription = resources.GetString("grdAlertDetails.AccessibleDescription")
        Me.grdAlertDetails.AccessibleName = resources.GetString("grdAlertDetails.AccessibleName")
        Me.grdAlertDetails.Anchor = CType(resources.GetObject("grdAlertDetails.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grdAlertDetails.BackgroundImage = CType(resources.GetObject("grdAlertDetails.BackgroundImage"), System.Drawing.Image)
        Me.grdAlertDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdAlertDetails.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.grdAlertDetails.CaptionFont = CType(resources.GetObject("grdAlertDetails.CaptionFont"), System.Drawing.Font)
        Me.grdAlertDetails.CaptionText = resources.GetString("grdAlertDetails.CaptionText")
        Me.grdAlertDetails.DataMember = ""
        Me.grdAlertDetails.Dock = CType(resources.GetObject("grdAlertDetails.Dock"), System.Windows.Forms.DockStyle)
        Me.grdAlertDetails.Enabled = CType(resources.GetObject("grdAlertDetails.Enabled"), Boolean)
        Me.grdAlertDetails.FlatMode = True
        Me.grdAlertDetails.Font = CType(resources.GetObject("grdAlertDetails.Font"), System.Drawing.Font)
        Me.grdAlertDetails.HeaderFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.grdAlertDetails.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdAlertDetails.ImeMode = CType(resources.GetObject("grdAlertDetails.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grdAlertDetails.Location = CType(resources.GetObject("grdAlertDetails.Location"), System.Drawing.Point)
        Me.grdAlertDetails.Name = "grdAlertDetails"
        Me.grdAlertDetails.ReadOnly = True
        Me.grdAlertDetails.RightToLeft = CType(resources.GetObject("grdAlertDetails.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grdAlertDetails.RowHeadersVisible = False
        Me.grdAlertDetails.Size = CType(resources.GetObject("grdAlertDetails.Size"), System.Drawing.Size)
        Me.grdAlertDetails.TabIndex = CType(resources.GetObject("grdAlertDetails.TabIndex"), Integer)
        Me.ToolTip1.SetToolTip(Me.grdAlertDetails, resources.GetString("grdAlertDetails.ToolTip"))
        Me.grdAlertDetails.Visible = CType(resources.GetObject("grdAlertDetails.Visible"), Boolean)
        '
        'pnlMaster
        '
        Me.pnlMaster.AccessibleDescription = resources.GetString("pnlMaster.AccessibleDescription")
        Me.pnlMaster.AccessibleName = resources.GetString("pnlMaster.AccessibleName")
        Me.pnlMaster.Anchor = CType(resources.GetObject("pnlMaster.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pnlMaster.AutoScroll = CType(resources.GetObject("pnlMaster.AutoScroll"), Boolean)
        Me.pnlMaster.AutoScrollMargin = CType(resources.GetObject("pnlMaster.AutoScrollMargin"), System.Drawing.Size)
        Me.pnlMaster.AutoScrollMinSize = CType(resources.GetObject("pnlMaster.AutoScrollMinSize"), System.Drawing.Size)
        Me.pnlMaster.BackgroundImage = CType(resources.GetObject("pnlMaster.BackgroundImage"), System.Drawing.Image)
        Me.pnlMaster.Controls.Add(Me.grdAlerts)
        Me.pnlMaster.Dock = CType(resources.GetObject("pnlMaster.Dock"), System.Windows.Forms.DockStyle)
        Me.pnlMaster.Enabled = CType(resources.GetObject("pnlMaster.Enabled"), Boolean)
        Me.pnlMaster.Font = CType(resources.GetObject("pnlMaster.Font"), System.Drawing.Font)
        Me.pnlMaster.ImeMode = CType(resources.GetObject("pnlMaster.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pnlMaster.Location = CType(resources.GetObject("pnlMaster.Location"), System.Drawing.Point)
        Me.pnlMaster.Name = "pnlMaster"
        Me.pnlMaster.RightToLeft = CType(resources.GetObject("pnlMaster.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pnlMaster.Size = CType(resources.GetObject("pnlMaster.Size"), System.Drawing.Size)
        Me.pnlMaster.TabIndex = CType(resources.GetObject("pnlMaster.TabIndex"), Integer)
        Me.pnlMaster.Text = resources.GetString("pnlMaster.Text")
        Me.ToolTip1.SetToolTip(Me.pnlMaster, resources.GetString("pnlMaster.ToolTip"))
        Me.pnlMaster.Visible = CType(resources.GetObject("pnlMaster.Visible"), Boolean)
        '
        'grdAlerts
        '
        Me.grdAlerts.AccessibleDescription = resources.GetString("grdAlerts.AccessibleDescription")
        Me.grdAlerts.AccessibleName = resources.GetString("grdAlerts.AccessibleName")
        Me.grdAlerts.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.grdAlerts.Anchor = CType(resources.GetObject("grdAlerts.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grdAlerts.BackgroundImage = CType(resources.GetObject("grdAlerts.BackgroundImage"), System.Drawing.Image)
        Me.grdAlerts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdAlerts.CaptionFont = CType(resources.GetObject("grdAlerts.CaptionFont"), System.Drawing.Font)
        Me.grdAlerts.CaptionText = resources.GetString("grdAlerts.CaptionText")
        Me.grdAlerts.CaptionVisible = False
        Me.grdAlerts.DataMember = ""
        Me.grdAlerts.Dock = CType(resources.GetObject("grdAlerts.Dock"), System.Windows.Forms.DockStyle)
        Me.grdAlerts.Enabled = CType(resources.GetObject("grdAlerts.Enabled"), Boolean)
        Me.grdAlerts.FlatMode = True
        Me.grdAlerts.Font = CType(resources.GetObject("grdAlerts.Font"), System.Drawing.Font)
        Me.grdAlerts.HeaderFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.grdAlerts.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdAlerts.ImeMode = CType(resources.GetObject("grdAlerts.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grdAlerts.Location = CType(resources.GetObject("grdAlerts.Location"), System.Drawing.Point)
        Me.grdAlerts.Name = "grdAlerts"
        Me.grdAlerts.ReadOnly = True
        Me.grdAlerts.RightToLeft = CType(resources.GetObject("grdAlerts.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grdAlerts.RowHeadersVisible = False
        Me.grdAlerts.Size = CType(resources.GetObject("grdAlerts.Size"), System.Drawing.Size)
        Me.grdAlerts.TabIndex = CType(resources.GetObject("grdAlerts.TabIndex"), Integer)
        Me.ToolTip1.SetToolTip(Me.grdAlerts, resources.GetString("grdAlerts.ToolTip"))
        Me.grdAlerts.Visible = CType(resources.GetObject("grdAlerts.Visible"), Boolean)
        '
        'frmAlerts
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.pnlMaster)
        Me.Controls.Add(Me.pnlDetail)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.KeyPreview = True
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmAlerts"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlDetail.ResumeLayout(False)
        CType(Me.grdAlertDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMaster.ResumeLayout(False)
        CType(Me.grdAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
