Partial Class frmAlertPOSSupplier
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlMaster As System.Windows.Forms.Panel
    Friend WithEvents grdAlerts As System.Windows.Forms.DataGrid
    Friend WithEvents pnlDetail As System.Windows.Forms.Panel
    Friend WithEvents grdSupplier As System.Windows.Forms.DataGrid
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlSupplier As System.Windows.Forms.Panel
    Friend WithEvents grdAlertDetails As System.Windows.Forms.DataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtSearch As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlMaster = New System.Windows.Forms.Panel
        Me.grdAlerts = New System.Windows.Forms.DataGrid
        Me.pnlDetail = New System.Windows.Forms.Panel
        Me.grdAlertDetails = New System.Windows.Forms.DataGrid
        Me.grdSupplier = New System.Windows.Forms.DataGrid
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.pnlSupplier = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtSearch = New System.Windows.Forms.TextBox
        Me.pnlMaster.SuspendLayout()
        CType(Me.grdAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDetail.SuspendLayout()
        CType(Me.grdAlertDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSupplier.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "E&xit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "Text Comes from AssemblyInfo"
        '
        'pnlMaster
        '
        Me.pnlMaster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMaster.Controls.Add(Me.grdAlerts)
        Me.pnlMaster.Location = New System.Drawing.Point(8, 4)
        Me.pnlMaster.Name = "pnlMaster"
        Me.pnlMaster.Size = New System.Drawing.Size(912, 127)
        Me.pnlMaster.TabIndex = 2
        '
        'grdAlerts
        '
        Me.grdAlerts.AccessibleDescription = "DataGrid to view Employee's Orders"
        Me.grdAlerts.AccessibleName = "Orders DataGrid"
        Me.grdAlerts.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.grdAlerts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdAlerts.CaptionVisible = False
        Me.grdAlerts.DataMember = ""
        Me.grdAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAlerts.FlatMode = True
        Me.grdAlerts.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grdAlerts.HeaderFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.grdAlerts.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdAlerts.Location = New System.Drawing.Point(0, 0)
        Me.grdAlerts.Name = "grdAlerts"
        Me.grdAlerts.ReadOnly = True
        Me.grdAlerts.RowHeadersVisible = False
        Me.grdAlerts.Size = New System.Drawing.Size(912, 127)
        Me.grdAlerts.TabIndex = 0
        '
        'pnlDetail
        '
        Me.pnlDetail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDetail.Controls.Add(Me.grdAlertDetails)
        Me.pnlDetail.Location = New System.Drawing.Point(8, 399)
        Me.pnlDetail.Name = "pnlDetail"
        Me.pnlDetail.Size = New System.Drawing.Size(920, 273)
        Me.pnlDetail.TabIndex = 3
        '
        'grdAlertDetails
        '
        Me.grdAlertDetails.AccessibleDescription = "DataGrid to view Order Details"
        Me.grdAlertDetails.AccessibleName = "Order Details DataGrid"
        Me.grdAlertDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAlertDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdAlertDetails.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.grdAlertDetails.DataMember = ""
        Me.grdAlertDetails.FlatMode = True
        Me.grdAlertDetails.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grdAlertDetails.HeaderFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.grdAlertDetails.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdAlertDetails.Location = New System.Drawing.Point(0, 0)
        Me.grdAlertDetails.Name = "grdAlertDetails"
        Me.grdAlertDetails.ReadOnly = True
        Me.grdAlertDetails.RowHeadersVisible = False
        Me.grdAlertDetails.Size = New System.Drawing.Size(912, 272)
        Me.grdAlertDetails.TabIndex = 1
        '
        'grdSupplier
        '
        Me.grdSupplier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSupplier.DataMember = ""
        Me.grdSupplier.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdSupplier.Location = New System.Drawing.Point(0, 0)
        Me.grdSupplier.Name = "grdSupplier"
        Me.grdSupplier.Size = New System.Drawing.Size(912, 232)
        Me.grdSupplier.TabIndex = 0
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = -1
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2})
        Me.MenuItem3.Text = "&Help"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = -1
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        Me.MenuItem4.Text = "&File"
        '
        'pnlSupplier
        '
        Me.pnlSupplier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSupplier.Controls.Add(Me.grdSupplier)
        Me.pnlSupplier.Location = New System.Drawing.Point(8, 166)
        Me.pnlSupplier.Name = "pnlSupplier"
        Me.pnlSupplier.Size = New System.Drawing.Size(912, 232)
        Me.pnlSupplier.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(800, 140)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "فيلتر تامين كننده:"
        '
        'TxtSearch
        '
        Me.TxtSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtSearch.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TxtSearch.Location = New System.Drawing.Point(504, 138)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(304, 22)
        Me.TxtSearch.TabIndex = 6
        Me.TxtSearch.Text = ""
        '
        'frmAlertPOSSupplier
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 18)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(928, 678)
        Me.Controls.Add(Me.TxtSearch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlDetail)
        Me.Controls.Add(Me.pnlMaster)
        Me.Controls.Add(Me.pnlSupplier)
        Me.Font = New System.Drawing.Font("Nazanin", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name = "frmAlertPOSSupplier"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "هشدار موجودي كالا به تفكيك تامين كننده"
        Me.pnlMaster.ResumeLayout(False)
        CType(Me.grdAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDetail.ResumeLayout(False)
        CType(Me.grdAlertDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSupplier.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
