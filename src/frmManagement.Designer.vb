Partial Class frmManagement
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbCompany As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lstCompany As System.Windows.Forms.ListBox
    Friend WithEvents txtFilePath As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents picArmDE As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstFileNames As System.Windows.Forms.ListBox
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents lstSystem As System.Windows.Forms.ListBox
    Friend WithEvents btnDisplayZipFiles As System.Windows.Forms.Button
    Friend WithEvents btnBrowseSystemFile As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lstSystemFile As System.Windows.Forms.ListBox
    Friend WithEvents Btn_ListClear As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lnkConfig As System.Windows.Forms.LinkLabel
    Friend WithEvents lblConnectionString As System.Windows.Forms.Label
    Friend WithEvents lnkReset As System.Windows.Forms.LinkLabel
    Friend WithEvents txtDatabaseName As System.Windows.Forms.TextBox
    Friend WithEvents lblDataBaseName As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents btnOpenFile As System.Windows.Forms.Button
    Friend WithEvents txtserver As System.Windows.Forms.TextBox
    Friend WithEvents btnExecution As System.Windows.Forms.Button
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtScript As System.Windows.Forms.TextBox
    Friend WithEvents lblserver As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents ofdSource As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pnlRunScript As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmManagement))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbCompany = New System.Windows.Forms.ComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lstCompany = New System.Windows.Forms.ListBox
        Me.txtFilePath = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.picArmDE = New System.Windows.Forms.PictureBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Btn_ListClear = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstFileNames = New System.Windows.Forms.ListBox
        Me.txtVersion = New System.Windows.Forms.TextBox
        Me.lstSystem = New System.Windows.Forms.ListBox
        Me.btnDisplayZipFiles = New System.Windows.Forms.Button
        Me.btnBrowseSystemFile = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.lstSystemFile = New System.Windows.Forms.ListBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.pnlRunScript = New System.Windows.Forms.Panel
        Me.lblAddress = New System.Windows.Forms.Label
        Me.txtDatabaseName = New System.Windows.Forms.TextBox
        Me.lblDataBaseName = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.btnOpenFile = New System.Windows.Forms.Button
        Me.txtserver = New System.Windows.Forms.TextBox
        Me.btnExecution = New System.Windows.Forms.Button
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.txtScript = New System.Windows.Forms.TextBox
        Me.lblserver = New System.Windows.Forms.Label
        Me.lnkConfig = New System.Windows.Forms.LinkLabel
        Me.lblConnectionString = New System.Windows.Forms.Label
        Me.lnkReset = New System.Windows.Forms.LinkLabel
        Me.ofdSource = New System.Windows.Forms.OpenFileDialog
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlRunScript.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = resources.GetString("OpenFileDialog1.Filter")
        Me.OpenFileDialog1.Title = resources.GetString("OpenFileDialog1.Title")
        '
        'cmbCompany
        '
        Me.cmbCompany.AccessibleDescription = resources.GetString("cmbCompany.AccessibleDescription")
        Me.cmbCompany.AccessibleName = resources.GetString("cmbCompany.AccessibleName")
        Me.cmbCompany.Anchor = CType(resources.GetObject("cmbCompany.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmbCompany.BackgroundImage = CType(resources.GetObject("cmbCompany.BackgroundImage"), System.Drawing.Image)
        Me.cmbCompany.Dock = CType(resources.GetObject("cmbCompany.Dock"), System.Windows.Forms.DockStyle)
        Me.cmbCompany.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompany.Enabled = CType(resources.GetObject("cmbCompany.Enabled"), Boolean)
        Me.cmbCompany.Font = CType(resources.GetObject("cmbCompany.Font"), System.Drawing.Font)
        Me.cmbCompany.ImeMode = CType(resources.GetObject("cmbCompany.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmbCompany.IntegralHeight = CType(resources.GetObject("cmbCompany.IntegralHeight"), Boolean)
        Me.cmbCompany.ItemHeight = CType(resources.GetObject("cmbCompany.ItemHeight"), Integer)
        Me.cmbCompany.Location = CType(resources.GetObject("cmbCompany.Location"), System.Drawing.Point)
        Me.cmbCompany.MaxDropDownItems = CType(resources.GetObject("cmbCompany.MaxDropDownItems"), Integer)
        Me.cmbCompany.MaxLength = CType(resources.GetObject("cmbCompany.MaxLength"), Integer)
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbCompany.RightToLeft = CType(resources.GetObject("cmbCompany.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmbCompany.Size = CType(resources.GetObject("cmbCompany.Size"), System.Drawing.Size)
        Me.cmbCompany.TabIndex = CType(resources.GetObject("cmbCompany.TabIndex"), Integer)
        Me.cmbCompany.Text = resources.GetString("cmbCompany.Text")
        Me.ToolTip1.SetToolTip(Me.cmbCompany, resources.GetString("cmbCompany.ToolTip"))
        Me.cmbCompany.Visible = CType(resources.GetObject("cmbCompany.Visible"), Boolean)
        '
        'Panel2
        '
        Me.Panel2.AccessibleDescription = resources.GetString("Panel2.AccessibleDescription")
        Me.Panel2.AccessibleName = resources.GetString("Panel2.AccessibleName")
        Me.Panel2.Anchor = CType(resources.GetObject("Panel2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Panel2.AutoScroll = CType(resources.GetObject("Panel2.AutoScroll"), Boolean)
        Me.Panel2.AutoScrollMargin = CType(resources.GetObject("Panel2.AutoScrollMargin"), System.Drawing.Size)
        Me.Panel2.AutoScrollMinSize = CType(resources.GetObject("Panel2.AutoScrollMinSize"), System.Drawing.Size)
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Dock = CType(resources.GetObject("Panel2.Dock"), System.Windows.Forms.DockStyle)
        Me.Panel2.Enabled = CType(resources.GetObject("Panel2.Enabled"), Boolean)
        Me.Panel2.Font = CType(resources.GetObject("Panel2.Font"), System.Drawing.Font)
        Me.Panel2.ImeMode = CType(resources.GetObject("Panel2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Panel2.Location = CType(resources.GetObject("Panel2.Location"), System.Drawing.Point)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.RightToLeft = CType(resources.GetObject("Panel2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Panel2.Size = CType(resources.GetObject("Panel2.Size"), System.Drawing.Size)
        Me.Panel2.TabIndex = CType(resources.GetObject("Panel2.TabIndex"), Integer)
        Me.Panel2.Text = resources.GetString("Panel2.Text")
        Me.ToolTip1.SetToolTip(Me.Panel2, resources.GetString("Panel2.ToolTip"))
        Me.Panel2.Visible = CType(resources.GetObject("Panel2.Visible"), Boolean)
        '
        'TabControl1
        '
        Me.TabControl1.AccessibleDescription = resources.GetString("TabControl1.AccessibleDescription")
        Me.TabControl1.AccessibleName = resources.GetString("TabControl1.AccessibleName")
        Me.TabControl1.Alignment = CType(resources.GetObject("TabControl1.Alignment"), System.Windows.Forms.TabAlignment)
        Me.TabControl1.Anchor = CType(resources.GetObject("TabControl1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = CType(resources.GetObject("TabControl1.Appearance"), System.Windows.Forms.TabAppearance)
        Me.TabControl1.BackgroundImage = CType(resources.GetObject("TabControl1.BackgroundImage"), System.Drawing.Image)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = CType(resources.GetObject("TabControl1.Dock"), System.Windows.Forms.DockStyle)
        Me.TabControl1.Enabled = CType(resources.GetObject("TabControl1.Enabled"), Boolean)
        Me.TabControl1.Font = CType(resources.GetObject("TabControl1.Font"), System.Drawing.Font)
        Me.TabControl1.ImeMode = CType(resources.GetObject("TabControl1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TabControl1.ItemSize = CType(resources.GetObject("TabControl1.ItemSize"), System.Drawing.Size)
        Me.TabControl1.Location = CType(resources.GetObject("TabControl1.Location"), System.Drawing.Point)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = CType(resources.GetObject("TabControl1.Padding"), System.Drawing.Point)
        Me.TabControl1.RightToLeft = CType(resources.GetObject("TabControl1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowToolTips = CType(resources.GetObject("TabControl1.ShowToolTips"), Boolean)
        Me.TabControl1.Size = CType(resources.GetObject("TabControl1.Size"), System.Drawing.Size)
        Me.TabControl1.TabIndex = CType(resources.GetObject("TabControl1.TabIndex"), Integer)
        Me.TabControl1.Text = resources.GetString("TabControl1.Text")
        Me.ToolTip1.SetToolTip(Me.TabControl1, resources.GetString("TabControl1.ToolTip"))
        Me.TabControl1.Visible = CType(resources.GetObject("TabControl1.Visible"), Boolean)
        '
        'TabPage2
        '
        Me.TabPage2.AccessibleDescription = resources.GetString("TabPage2.AccessibleDescription")
        Me.TabPage2.AccessibleName = resources.GetString("TabPage2.AccessibleName")
        Me.TabPage2.Anchor = CType(resources.GetObject("TabPage2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TabPage2.AutoScroll = CType(resources.GetObject("TabPage2.AutoScroll"), Boolean)
        Me.TabPage2.AutoScrollMargin = CType(resources.GetObject("TabPage2.AutoScrollMargin"), System.Drawing.Size)
        Me.TabPage2.AutoScrollMinSize = CType(resources.GetObject("TabPage2.AutoScrollMinSize"), System.Drawing.Size)
        Me.TabPage2.BackColor = System.Drawing.Color.Azure
        Me.TabPage2.BackgroundImage = CType(resources.GetObject("TabPage2.BackgroundImage"), System.Drawing.Image)
        Me.TabPage2.Controls.Add(Me.lstCompany)
        Me.TabPage2.Controls.Add(Me.txtFilePath)
        Me.TabPage2.Controls.Add(Me.btnSave)
        Me.TabPage2.Controls.Add(Me.btnBrowse)
        Me.TabPage2.Controls.Add(Me.picArmDE)
        Me.TabPage2.Dock = CType(resources.GetObject("TabPage2.Dock"), System.Windows.Forms.DockStyle)
        Me.TabPage2.Enabled = CType(resources.GetObject("TabPage2.Enabled"), Boolean)
        Me.TabPage2.Font = CType(resources.GetObject("TabPage2.Font"), System.Drawing.Font)
        Me.TabPage2.ImageIndex = CType(resources.GetObject("TabPage2.ImageIndex"), Integer)
        Me.TabPage2.ImeMode = CType(resources.GetObject("TabPage2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TabPage2.Location = CType(resources.GetObject("TabPage2.Location"), System.Drawing.Point)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.RightToLeft = CType(resources.GetObject("TabPage2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TabPage2.Size = CType(resources.GetObject("TabPage2.Size"), System.Drawing.Size)
        Me.TabPage2.TabIndex = CType(resources.GetObject("TabPage2.TabIndex"), Integer)
        Me.TabPage2.Text = resources.GetString("TabPage2.Text")
        Me.ToolTip1.SetToolTip(Me.TabPage2, resources.GetString("TabPage2.ToolTip"))
        Me.TabPage2.ToolTipText = resources.GetString("TabPage2.ToolTipText")
        Me.TabPage2.Visible = CType(resources.GetObject("TabPage2.Visible"), Boolean)
        '
        'lstCompany
        '
        Me.lstCompany.AccessibleDescription = resources.GetString("lstCompany.AccessibleDescription")
        Me.lstCompany.AccessibleName = resources.GetString("lstCompany.AccessibleName")
        Me.lstCompany.Anchor = CType(resources.GetObject("lstCompany.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lstCompany.BackgroundImage = CType(resources.GetObject("lstCompany.BackgroundImage"), System.Drawing.Image)
        Me.lstCompany.ColumnWidth = CType(resources.GetObject("lstCompany.ColumnWidth"), Integer)
        Me.lstCompany.Dock = CType(resources.GetObject("lstCompany.Dock"), System.Windows.Forms.DockStyle)
        Me.lstCompany.Enabled = CType(resources.GetObject("lstCompany.Enabled"), Boolean)
        Me.lstCompany.Font = CType(resources.GetObject("lstCompany.Font"), System.Drawing.Font)
        Me.lstCompany.HorizontalExtent = CType(resources.GetObject("lstCompany.HorizontalExtent"), Integer)
        Me.lstCompany.HorizontalScrollbar = CType(resources.GetObject("lstCompany.HorizontalScrollbar"), Boolean)
        Me.lstCompany.ImeMode = CType(resources.GetObject("lstCompany.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lstCompany.IntegralHeight = CType(resources.GetObject("lstCompany.IntegralHeight"), Boolean)
        Me.lstCompany.ItemHeight = CType(resources.GetObject("lstCompany.ItemHeight"), Integer)
        Me.lstCompany.Location = CType(resources.GetObject("lstCompany.Location"), System.Drawing.Point)
        Me.lstCompany.Name = "lstCompany"
        Me.lstCompany.RightToLeft = CType(resources.GetObject("lstCompany.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lstCompany.ScrollAlwaysVisible = CType(resources.GetObject("lstCompany.ScrollAlwaysVisible"), Boolean)
        Me.lstCompany.Size = CType(resources.GetObject("lstCompany.Size"), System.Drawing.Size)
        Me.lstCompany.TabIndex = CType(resources.GetObject("lstCompany.TabIndex"), Integer)
        Me.ToolTip1.SetToolTip(Me.lstCompany, resources.GetString("lstCompany.ToolTip"))
        Me.lstCompany.Visible = CType(resources.GetObject("lstCompany.Visible"), Boolean)
        '
        'txtFilePath
        '
        Me.txtFilePath.AccessibleDescription = resources.GetString("txtFilePath.AccessibleDescription")
        Me.txtFilePath.AccessibleName = resources.GetString("txtFilePath.AccessibleName")
        Me.txtFilePath.Anchor = CType(resources.GetObject("txtFilePath.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtFilePath.AutoSize = CType(resources.GetObject("txtFilePath.AutoSize"), Boolean)
        Me.txtFilePath.BackgroundImage = CType(resources.GetObject("txtFilePath.BackgroundImage"), System.Drawing.Image)
        Me.txtFilePath.Dock = CType(resources.GetObject("txtFilePath.Dock"), System.Windows.Forms.DockStyle)
        Me.txtFilePath.Enabled = CType(resources.GetObject("txtFilePath.Enabled"), Boolean)
        Me.txtFilePath.Font = CType(resources.GetObject("txtFilePath.Font"), System.Drawing.Font)
        Me.txtFilePath.ImeMode = CType(resources.GetObject("txtFilePath.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtFilePath.Location = CType(resources.GetObject("txtFilePath.Location"), System.Drawing.Point)
        Me.txtFilePath.MaxLength = CType(resources.GetObject("txtFilePath.MaxLength"), Integer)
        Me.txtFilePath.Multiline = CType(resources.GetObject("txtFilePath.Multiline"), Boolean)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.PasswordChar = CType(resources.GetObject("txtFilePath.PasswordChar"), Char)
        Me.txtFilePath.RightToLeft = CType(resources.GetObject("txtFilePath.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtFilePath.ScrollBars = CType(resources.GetObject("txtFilePath.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtFilePath.Size = CType(resources.GetObject("txtFilePath.Size"), System.Drawing.Size)
        Me.txtFilePath.TabIndex = CType(resources.GetObject("txtFilePath.TabIndex"), Integer)
        Me.txtFilePath.Text = resources.GetString("txtFilePath.Text")
        Me.txtFilePath.TextAlign = CType(resources.GetObject("txtFilePath.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip1.SetToolTip(Me.txtFilePath, resources.GetString("txtFilePath.ToolTip"))
        Me.txtFilePath.Visible = CType(resources.GetObject("txtFilePath.Visible"), Boolean)
        Me.txtFilePath.WordWrap = CType(resources.GetObject("txtFilePath.WordWrap"), Boolean)
        '
        'btnSave
        '
        Me.btnSave.AccessibleDescription = resources.GetString("btnSave.AccessibleDescription")
        Me.btnSave.AccessibleName = resources.GetString("btnSave.AccessibleName")
        Me.btnSave.Anchor = CType(resources.GetObject("btnSave.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.btnSave.BackgroundImage = CType(resources.GetObject("btnSave.BackgroundImage"), System.Drawing.Image)
        Me.btnSave.Dock = CType(resources.GetObject("btnSave.Dock"), System.Windows.Forms.DockStyle)
        Me.btnSave.Enabled = CType(resources.GetObject("btnSave.Enabled"), Boolean)
        Me.btnSave.FlatStyle = CType(resources.GetObject("btnSave.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnSave.Font = CType(resources.GetObject("btnSave.Font"), System.Drawing.Font)
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = CType(resources.GetObject("btnSave.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnSave.ImageIndex = CType(resources.GetObject("btnSave.ImageIndex"), Integer)
        Me.btnSave.ImeMode = CType(resources.GetObject("btnSave.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnSave.Location = CType(resources.GetObject("btnSave.Location"), System.Drawing.Point)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.RightToLeft = CType(resources.GetObject("btnSave.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnSave.Size = CType(resources.GetObject("btnSave.Size"), System.Drawing.Size)
        Me.btnSave.TabIndex = CType(resources.GetObject("btnSave.TabIndex"), Integer)
        Me.btnSave.Text = resources.GetString("btnSave.Text")
        Me.btnSave.TextAlign = CType(resources.GetObject("btnSave.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.btnSave, resources.GetString("btnSave.ToolTip"))
        Me.btnSave.Visible = CType(resources.GetObject("btnSave.Visible"), Boolean)
        '
        'btnBrowse
        '
        Me.btnBrowse.AccessibleDescription = resources.GetString("btnBrowse.AccessibleDescription")
        Me.btnBrowse.AccessibleName = resources.GetString("btnBrowse.AccessibleName")
        Me.btnBrowse.Anchor = CType(resources.GetObject("btnBrowse.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.btnBrowse.BackgroundImage = CType(resources.GetObject("btnBrowse.BackgroundImage"), System.Drawing.Image)
        Me.btnBrowse.Dock = CType(resources.GetObject("btnBrowse.Dock"), System.Windows.Forms.DockStyle)
        Me.btnBrowse.Enabled = CType(resources.GetObject("btnBrowse.Enabled"), Boolean)
        Me.btnBrowse.FlatStyle = CType(resources.GetObject("btnBrowse.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnBrowse.Font = CType(resources.GetObject("btnBrowse.Font"), System.Drawing.Font)
        Me.btnBrowse.Image = CType(resources.GetObject("btnBrowse.Image"), System.Drawing.Image)
        Me.btnBrowse.ImageAlign = CType(resources.GetObject("btnBrowse.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnBrowse.ImageIndex = CType(resources.GetObject("btnBrowse.ImageIndex"), Integer)
        Me.btnBrowse.ImeMode = CType(resources.GetObject("btnBrowse.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnBrowse.Location = CType(resources.GetObject("btnBrowse.Location"), System.Drawing.Point)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.RightToLeft = CType(resources.GetObject("btnBrowse.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnBrowse.Size = CType(resources.GetObject("btnBrowse.Size"), System.Drawing.Size)
        Me.btnBrowse.TabIndex = CType(resources.GetObject("btnBrowse.TabIndex"), Integer)
        Me.btnBrowse.Text = resources.GetString("btnBrowse.Text")
        Me.btnBrowse.TextAlign = CType(resources.GetObject("btnBrowse.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.btnBrowse, resources.GetString("btnBrowse.ToolTip"))
        Me.btnBrowse.Visible = CType(resources.GetObject("btnBrowse.Visible"), Boolean)
        '
        'picArmDE
        '
        Me.picArmDE.AccessibleDescription = resources.GetString("picArmDE.AccessibleDescription")
        Me.picArmDE.AccessibleName = resources.GetString("picArmDE.AccessibleName")
        Me.picArmDE.Anchor = CType(resources.GetObject("picArmDE.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.picArmDE.BackColor = System.Drawing.Color.Transparent
        Me.picArmDE.BackgroundImage = CType(resources.GetObject("picArmDE.BackgroundImage"), System.Drawing.Image)
        Me.picArmDE.Dock = CType(resources.GetObject("picArmDE.Dock"), System.Windows.Forms.DockStyle)
        Me.picArmDE.Enabled = CType(resources.GetObject("picArmDE.Enabled"), Boolean)
        Me.picArmDE.Font = CType(resources.GetObject("picArmDE.Font"), System.Drawing.Font)
        Me.picArmDE.Image = CType(resources.GetObject("picArmDE.Image"), System.Drawing.Image)
        Me.picArmDE.ImeMode = CType(resources.GetObject("picArmDE.ImeMode"), System.Windows.Forms.ImeMode)
        Me.picArmDE.Location = CType(resources.GetObject("picArmDE.Location"), System.Drawing.Point)
        Me.picArmDE.Name = "picArmDE"
        Me.picArmDE.RightToLeft = CType(resources.GetObject("picArmDE.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.picArmDE.Size = CType(resources.GetObject("picArmDE.Size"), System.Drawing.Size)
        Me.picArmDE.SizeMode = CType(resources.GetObject("picArmDE.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.picArmDE.TabIndex = CType(resources.GetObject("picArmDE.TabIndex"), Integer)
        Me.picArmDE.TabStop = False
        Me.picArmDE.Text = resources.GetString("picArmDE.Text")
        Me.ToolTip1.SetToolTip(Me.picArmDE, resources.GetString("picArmDE.ToolTip"))
        Me.picArmDE.Visible = CType(resources.GetObject("picArmDE.Visible"), Boolean)
        '
        'TabPage3
        '
        Me.TabPage3.AccessibleDescription = resources.GetString("TabPage3.AccessibleDescription")
        Me.TabPage3.AccessibleName = resources.GetString("TabPage3.AccessibleName")
        Me.TabPage3.Anchor = CType(resources.GetObject("TabPage3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TabPage3.AutoScroll = CType(resources.GetObject("TabPage3.AutoScroll"), Boolean)
        Me.TabPage3.AutoScrollMargin = CType(resources.GetObject("TabPage3.AutoScrollMargin"), System.Drawing.Size)
        Me.TabPage3.AutoScrollMinSize = CType(resources.GetObject("TabPage3.AutoScrollMinSize"), System.Drawing.Size)
        Me.TabPage3.BackColor = System.Drawing.Color.Azure
        Me.TabPage3.BackgroundImage = CType(resources.GetObject("TabPage3.BackgroundImage"), System.Drawing.Image)
        Me.TabPage3.Controls.Add(Me.Btn_ListClear)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.lstFileNames)
        Me.TabPage3.Controls.Add(Me.txtVersion)
        Me.TabPage3.Controls.Add(Me.lstSystem)
        Me.TabPage3.Controls.Add(Me.btnDisplayZipFiles)
        Me.TabPage3.Controls.Add(Me.btnBrowseSystemFile)
        Me.TabPage3.Controls.Add(Me.btnDelete)
        Me.TabPage3.Controls.Add(Me.btnAdd)
        Me.TabPage3.Controls.Add(Me.lstSystemFile)
        Me.TabPage3.Controls.Add(Me.cmbCompany)
        Me.TabPage3.Dock = CType(resources.GetObject("TabPage3.Dock"), System.Windows.Forms.DockStyle)
        Me.TabPage3.Enabled = CType(resources.GetObject("TabPage3.Enabled"), Boolean)
        Me.TabPage3.Font = CType(resources.GetObject("TabPage3.Font"), System.Drawing.Font)
        Me.TabPage3.ImageIndex = CType(resources.GetObject("TabPage3.ImageIndex"), Integer)
        Me.TabPage3.ImeMode = CType(resources.GetObject("TabPage3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TabPage3.Location = CType(resources.GetObject("TabPage3.Location"), System.Drawing.Point)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.RightToLeft = CType(resources.GetObject("TabPage3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TabPage3.Size = CType(resources.GetObject("TabPage3.Size"), System.Drawing.Size)
        Me.TabPage3.TabIndex = CType(resources.GetObject("TabPage3.TabIndex"), Integer)
        Me.TabPage3.Text = resources.GetString("TabPage3.Text")
        Me.ToolTip1.SetToolTip(Me.TabPage3, resources.GetString("TabPage3.ToolTip"))
        Me.TabPage3.ToolTipText = resources.GetString("TabPage3.ToolTipText")
        Me.TabPage3.Visible = CType(resources.GetObject("TabPage3.Visible"), Boolean)
        '
        'Btn_ListClear
        '
        Me.Btn_ListClear.AccessibleDescription = resources.GetString("Btn_ListClear.AccessibleDescription")
        Me.Btn_ListClear.AccessibleName = resources.GetString("Btn_ListClear.AccessibleName")
        Me.Btn_ListClear.Anchor = CType(resources.GetObject("Btn_ListClear.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Btn_ListClear.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Btn_ListClear.BackgroundImage = CType(resources.GetObject("Btn_ListClear.BackgroundImage"), System.Drawing.Image)
        Me.Btn_ListClear.Dock = CType(resources.GetObject("Btn_ListClear.Dock"), System.Windows.Forms.DockStyle)
        Me.Btn_ListClear.Enabled = CType(resources.GetObject("Btn_ListClear.Enabled"), Boolean)
        Me.Btn_ListClear.FlatStyle = CType(resources.GetObject("Btn_ListClear.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.Btn_ListClear.Font = CType(resources.GetObject("Btn_ListClear.Font"), System.Drawing.Font)
        Me.Btn_ListClear.Image = CType(resources.GetObject("Btn_ListClear.Image"), System.Drawing.Image)
        Me.Btn_ListClear.ImageAlign = CType(resources.GetObject("Btn_ListClear.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Btn_ListClear.ImageIndex = CType(resources.GetObject("Btn_ListClear.ImageIndex"), Integer)
        Me.Btn_ListClear.ImeMode = CType(resources.GetObject("Btn_ListClear.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Btn_ListClear.Location = CType(resources.GetObject("Btn_ListClear.Location"), System.Drawing.Point)
        Me.Btn_ListClear.Name = "Btn_ListClear"
        Me.Btn_ListClear.RightToLeft = CType(resources.GetObject("Btn_ListClear.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Btn_ListClear.Size = CType(resources.GetObject("Btn_ListClear.Size"), System.Drawing.Size)
        Me.Btn_ListClear.TabIndex = CType(resources.GetObject("Btn_ListClear.TabIndex"), Integer)
        Me.Btn_ListClear.Text = resources.GetString("Btn_ListClear.Text")
        Me.Btn_ListClear.TextAlign = CType(resources.GetObject("Btn_ListClear.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.Btn_ListClear, resources.GetString("Btn_ListClear.ToolTip"))
        Me.Btn_ListClear.Visible = CType(resources.GetObject("Btn_ListClear.Visible"), Boolean)
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = resources.GetString("Label2.AccessibleDescription")
        Me.Label2.AccessibleName = resources.GetString("Label2.AccessibleName")
        Me.Label2.Anchor = CType(resources.GetObject("Label2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"), Boolean)
        Me.Label2.Dock = CType(resources.GetObject("Label2.Dock"), System.Windows.Forms.DockStyle)
        Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"), Boolean)
        Me.Label2.Font = CType(resources.GetObject("Label2.Font"), System.Drawing.Font)
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = CType(resources.GetObject("Label2.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label2.ImageIndex = CType(resources.GetObject("Label2.ImageIndex"), Integer)
        Me.Label2.ImeMode = CType(resources.GetObject("Label2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
        Me.Label2.TabIndex = CType(resources.GetObject("Label2.TabIndex"), Integer)
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
        '
        'lstFileNames
        '
        Me.lstFileNames.AccessibleDescription = resources.GetString("lstFileNames.AccessibleDescription")
        Me.lstFileNames.AccessibleName = resources.GetString("lstFileNames.AccessibleName")
        Me.lstFileNames.Anchor = CType(resources.GetObject("lstFileNames.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lstFileNames.BackgroundImage = CType(resources.GetObject("lstFileNames.BackgroundImage"), System.Drawing.Image)
        Me.lstFileNames.ColumnWidth = CType(resources.GetObject("lstFileNames.ColumnWidth"), Integer)
        Me.lstFileNames.Dock = CType(resources.GetObject("lstFileNames.Dock"), System.Windows.Forms.DockStyle)
        Me.lstFileNames.Enabled = CType(resources.GetObject("lstFileNames.Enabled"), Boolean)
        Me.lstFileNames.Font = CType(resources.GetObject("lstFileNames.Font"), System.Drawing.Font)
        Me.lstFileNames.HorizontalExtent = CType(resources.GetObject("lstFileNames.HorizontalExtent"), Integer)
        Me.lstFileNames.HorizontalScrollbar = CType(resources.GetObject("lstFileNames.HorizontalScrollbar"), Boolean)
        Me.lstFileNames.ImeMode = CType(resources.GetObject("lstFileNames.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lstFileNames.IntegralHeight = CType(resources.GetObject("lstFileNames.IntegralHeight"), Boolean)
        Me.lstFileNames.ItemHeight = CType(resources.GetObject("lstFileNames.ItemHeight"), Integer)
        Me.lstFileNames.Location = CType(resources.GetObject("lstFileNames.Location"), System.Drawing.Point)
        Me.lstFileNames.Name = "lstFileNames"
        Me.lstFileNames.RightToLeft = CType(resources.GetObject("lstFileNames.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lstFileNames.ScrollAlwaysVisible = CType(resources.GetObject("lstFileNames.ScrollAlwaysVisible"), Boolean)
        Me.lstFileNames.Size = CType(resources.GetObject("lstFileNames.Size"), System.Drawing.Size)
        Me.lstFileNames.TabIndex = CType(resources.GetObject("lstFileNames.TabIndex"), Integer)
        Me.ToolTip1.SetToolTip(Me.lstFileNames, resources.GetString("lstFileNames.ToolTip"))
        Me.lstFileNames.Visible = CType(resources.GetObject("lstFileNames.Visible"), Boolean)
        '
        'txtVersion
        '
        Me.txtVersion.AccessibleDescription = resources.GetString("txtVersion.AccessibleDescription")
        Me.txtVersion.AccessibleName = resources.GetString("txtVersion.AccessibleName")
        Me.txtVersion.Anchor = CType(resources.GetObject("txtVersion.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtVersion.AutoSize = CType(resources.GetObject("txtVersion.AutoSize"), Boolean)
        Me.txtVersion.BackgroundImage = CType(resources.GetObject("txtVersion.BackgroundImage"), System.Drawing.Image)
        Me.txtVersion.Dock = CType(resources.GetObject("txtVersion.Dock"), System.Windows.Forms.DockStyle)
        Me.txtVersion.Enabled = CType(resources.GetObject("txtVersion.Enabled"), Boolean)
        Me.txtVersion.Font = CType(resources.GetObject("txtVersion.Font"), System.Drawing.Font)
        Me.txtVersion.ImeMode = CType(resources.GetObject("txtVersion.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtVersion.Location = CType(resources.GetObject("txtVersion.Location"), System.Drawing.Point)
        Me.txtVersion.MaxLength = CType(resources.GetObject("txtVersion.MaxLength"), Integer)
        Me.txtVersion.Multiline = CType(resources.GetObject("txtVersion.Multiline"), Boolean)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.PasswordChar = CType(resources.GetObject("txtVersion.PasswordChar"), Char)
        Me.txtVersion.RightToLeft = CType(resources.GetObject("txtVersion.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtVersion.ScrollBars = CType(resources.GetObject("txtVersion.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtVersion.Size = CType(resources.GetObject("txtVersion.Size"), System.Drawing.Size)
        Me.txtVersion.TabIndex = CType(resources.GetObject("txtVersion.TabIndex"), Integer)
        Me.txtVersion.Text = resources.GetString("txtVersion.Text")
        Me.txtVersion.TextAlign = CType(resources.GetObject("txtVersion.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip1.SetToolTip(Me.txtVersion, resources.GetString("txtVersion.ToolTip"))
        Me.txtVersion.Visible = CType(resources.GetObject("txtVersion.Visible"), Boolean)
        Me.txtVersion.WordWrap = CType(resources.GetObject("txtVersion.WordWrap"), Boolean)
        '
        'lstSystem
        '
        Me.lstSystem.AccessibleDescription = resources.GetString("lstSystem.AccessibleDescription")
        Me.lstSystem.AccessibleName = resources.GetString("lstSystem.AccessibleName")
        Me.lstSystem.Anchor = CType(resources.GetObject("lstSystem.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lstSystem.BackgroundImage = CType(resources.GetObject("lstSystem.BackgroundImage"), System.Drawing.Image)
        Me.lstSystem.ColumnWidth = CType(resources.GetObject("lstSystem.ColumnWidth"), Integer)
        Me.lstSystem.Dock = CType(resources.GetObject("lstSystem.Dock"), System.Windows.Forms.DockStyle)
        Me.lstSystem.Enabled = CType(resources.GetObject("lstSystem.Enabled"), Boolean)
        Me.lstSystem.Font = CType(resources.GetObject("lstSystem.Font"), System.Drawing.Font)
        Me.lstSystem.HorizontalExtent = CType(resources.GetObject("lstSystem.HorizontalExtent"), Integer)
        Me.lstSystem.HorizontalScrollbar = CType(resources.GetObject("lstSystem.HorizontalScrollbar"), Boolean)
        Me.lstSystem.ImeMode = CType(resources.GetObject("lstSystem.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lstSystem.IntegralHeight = CType(resources.GetObject("lstSystem.IntegralHeight"), Boolean)
        Me.lstSystem.ItemHeight = CType(resources.GetObject("lstSystem.ItemHeight"), Integer)
        Me.lstSystem.Location = CType(resources.GetObject("lstSystem.Location"), System.Drawing.Point)
        Me.lstSystem.Name = "lstSystem"
        Me.lstSystem.RightToLeft = CType(resources.GetObject("lstSystem.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lstSystem.ScrollAlwaysVisible = CType(resources.GetObject("lstSystem.ScrollAlwaysVisible"), Boolean)
        Me.lstSystem.Size = CType(resources.GetObject("lstSystem.Size"), System.Drawing.Size)
        Me.lstSystem.TabIndex = CType(resources.GetObject("lstSystem.TabIndex"), Integer)
        Me.ToolTip1.SetToolTip(Me.lstSystem, resources.GetString("lstSystem.ToolTip"))
        Me.lstSystem.Visible = CType(resources.GetObject("lstSystem.Visible"), Boolean)
        '
        'btnDisplayZipFiles
        '
        Me.btnDisplayZipFiles.AccessibleDescription = resources.GetString("btnDisplayZipFiles.AccessibleDescription")
        Me.btnDisplayZipFiles.AccessibleName = resources.GetString("btnDisplayZipFiles.AccessibleName")
        Me.btnDisplayZipFiles.Anchor = CType(resources.GetObject("btnDisplayZipFiles.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnDisplayZipFiles.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.btnDisplayZipFiles.BackgroundImage = CType(resources.GetObject("btnDisplayZipFiles.BackgroundImage"), System.Drawing.Image)
        Me.btnDisplayZipFiles.Dock = CType(resources.GetObject("btnDisplayZipFiles.Dock"), System.Windows.Forms.DockStyle)
        Me.btnDisplayZipFiles.Enabled = CType(resources.GetObject("btnDisplayZipFiles.Enabled"), Boolean)
        Me.btnDisplayZipFiles.FlatStyle = CType(resources.GetObject("btnDisplayZipFiles.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnDisplayZipFiles.Font = CType(resources.GetObject("btnDisplayZipFiles.Font"), System.Drawing.Font)
        Me.btnDisplayZipFiles.Image = CType(resources.GetObject("btnDisplayZipFiles.Image"), System.Drawing.Image)
        Me.btnDisplayZipFiles.ImageAlign = CType(resources.GetObject("btnDisplayZipFiles.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnDisplayZipFiles.ImageIndex = CType(resources.GetObject("btnDisplayZipFiles.ImageIndex"), Integer)
        Me.btnDisplayZipFiles.ImeMode = CType(resources.GetObject("btnDisplayZipFiles.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnDisplayZipFiles.Location = CType(resources.GetObject("btnDisplayZipFiles.Location"), System.Drawing.Point)
        Me.btnDisplayZipFiles.Name = "btnDisplayZipFiles"
        Me.btnDisplayZipFiles.RightToLeft = CType(resources.GetObject("btnDisplayZipFiles.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnDisplayZipFiles.Size = CType(resources.GetObject("btnDisplayZipFiles.Size"), System.Drawing.Size)
        Me.btnDisplayZipFiles.TabIndex = CType(resources.GetObject("btnDisplayZipFiles.TabIndex"), Integer)
        Me.btnDisplayZipFiles.Text = resources.GetString("btnDisplayZipFiles.Text")
        Me.btnDisplayZipFiles.TextAlign = CType(resources.GetObject("btnDisplayZipFiles.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.btnDisplayZipFiles, resources.GetString("btnDisplayZipFiles.ToolTip"))
        Me.btnDisplayZipFiles.Visible = CType(resources.GetObject("btnDisplayZipFiles.Visible"), Boolean)
        '
        'btnBrowseSystemFile
        '
        Me.btnBrowseSystemFile.AccessibleDescription = resources.GetString("btnBrowseSystemFile.AccessibleDescription")
        Me.btnBrowseSystemFile.AccessibleName = resources.GetString("btnBrowseSystemFile.AccessibleName")
        Me.btnBrowseSystemFile.Anchor = CType(resources.GetObject("btnBrowseSystemFile.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseSystemFile.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.btnBrowseSystemFile.BackgroundImage = CType(resources.GetObject("btnBrowseSystemFile.BackgroundImage"), System.Drawing.Image)
        Me.btnBrowseSystemFile.Dock = CType(resources.GetObject("btnBrowseSystemFile.Dock"), System.Windows.Forms.DockStyle)
        Me.btnBrowseSystemFile.Enabled = CType(resources.GetObject("btnBrowseSystemFile.Enabled"), Boolean)
        Me.btnBrowseSystemFile.FlatStyle = CType(resources.GetObject("btnBrowseSystemFile.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnBrowseSystemFile.Font = CType(resources.GetObject("btnBrowseSystemFile.Font"), System.Drawing.Font)
        Me.btnBrowseSystemFile.Image = CType(resources.GetObject("btnBrowseSystemFile.Image"), System.Drawing.Image)
        Me.btnBrowseSystemFile.ImageAlign = CType(resources.GetObject("btnBrowseSystemFile.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnBrowseSystemFile.ImageIndex = CType(resources.GetObject("btnBrowseSystemFile.ImageIndex"), Integer)
        Me.btnBrowseSystemFile.ImeMode = CType(resources.GetObject("btnBrowseSystemFile.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnBrowseSystemFile.Location = CType(resources.GetObject("btnBrowseSystemFile.Location"), System.Drawing.Point)
        Me.btnBrowseSystemFile.Name = "btnBrowseSystemFile"
        Me.btnBrowseSystemFile.RightToLeft = CType(resources.GetObject("btnBrowseSystemFile.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnBrowseSystemFile.Size = CType(resources.GetObject("btnBrowseSystemFile.Size"), System.Drawing.Size)
        Me.btnBrowseSystemFile.TabIndex = CType(resources.GetObject("btnBrowseSystemFile.TabIndex"), Integer)
        Me.btnBrowseSystemFile.Text = resources.GetString("btnBrowseSystemFile.Text")
        Me.btnBrowseSystemFile.TextAlign = CType(resources.GetObject("btnBrowseSystemFile.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.btnBrowseSystemFile, resources.GetString("btnBrowseSystemFile.ToolTip"))
        Me.btnBrowseSystemFile.Visible = CType(resources.GetObject("btnBrowseSystemFile.Visible"), Boolean)
        '
        'btnDelete
        '
        Me.btnDelete.AccessibleDescription = resources.GetString("btnDelete.AccessibleDescription")
        Me.btnDelete.AccessibleName = resources.GetString("btnDelete.AccessibleName")
        Me.btnDelete.Anchor = CType(resources.GetObject("btnDelete.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.btnDelete.BackgroundImage = CType(resources.GetObject("btnDelete.BackgroundImage"), System.Drawing.Image)
        Me.btnDelete.Dock = CType(resources.GetObject("btnDelete.Dock"), System.Windows.Forms.DockStyle)
        Me.btnDelete.Enabled = CType(resources.GetObject("btnDelete.Enabled"), Boolean)
        Me.btnDelete.FlatStyle = CType(resources.GetObject("btnDelete.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnDelete.Font = CType(resources.GetObject("btnDelete.Font"), System.Drawing.Font)
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = CType(resources.GetObject("btnDelete.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnDelete.ImageIndex = CType(resources.GetObject("btnDelete.ImageIndex"), Integer)
        Me.btnDelete.ImeMode = CType(resources.GetObject("btnDelete.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnDelete.Location = CType(resources.GetObject("btnDelete.Location"), System.Drawing.Point)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.RightToLeft = CType(resources.GetObject("btnDelete.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnDelete.Size = CType(resources.GetObject("btnDelete.Size"), System.Drawing.Size)
        Me.btnDelete.TabIndex = CType(resources.GetObject("btnDelete.TabIndex"), Integer)
        Me.btnDelete.Text = resources.GetString("btnDelete.Text")
        Me.btnDelete.TextAlign = CType(resources.GetObject("btnDelete.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.btnDelete, resources.GetString("btnDelete.ToolTip"))
        Me.btnDelete.Visible = CType(resources.GetObject("btnDelete.Visible"), Boolean)
        '
        'btnAdd
        '
        Me.btnAdd.AccessibleDescription = resources.GetString("btnAdd.AccessibleDescription")
        Me.btnAdd.AccessibleName = resources.GetString("btnAdd.AccessibleName")
        Me.btnAdd.Anchor = CType(resources.GetObject("btnAdd.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.btnAdd.BackgroundImage = CType(resources.GetObject("btnAdd.BackgroundImage"), System.Drawing.Image)
        Me.btnAdd.Dock = CType(resources.GetObject("btnAdd.Dock"), System.Windows.Forms.DockStyle)
        Me.btnAdd.Enabled = CType(resources.GetObject("btnAdd.Enabled"), Boolean)
        Me.btnAdd.FlatStyle = CType(resources.GetObject("btnAdd.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnAdd.Font = CType(resources.GetObject("btnAdd.Font"), System.Drawing.Font)
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.ImageAlign = CType(resources.GetObject("btnAdd.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnAdd.ImageIndex = CType(resources.GetObject("btnAdd.ImageIndex"), Integer)
        Me.btnAdd.ImeMode = CType(resources.GetObject("btnAdd.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnAdd.Location = CType(resources.GetObject("btnAdd.Location"), System.Drawing.Point)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.RightToLeft = CType(resources.GetObject("btnAdd.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnAdd.Size = CType(resources.GetObject("btnAdd.Size"), System.Drawing.Size)
        Me.btnAdd.TabIndex = CType(resources.GetObject("btnAdd.TabIndex"), Integer)
        Me.btnAdd.Text = resources.GetString("btnAdd.Text")
        Me.btnAdd.TextAlign = CType(resources.GetObject("btnAdd.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.btnAdd, resources.GetString("btnAdd.ToolTip"))
        Me.btnAdd.Visible = CType(resources.GetObject("btnAdd.Visible"), Boolean)
        '
        'lstSystemFile
        '
        Me.lstSystemFile.AccessibleDescription = resources.GetString("lstSystemFile.AccessibleDescription")
        Me.lstSystemFile.AccessibleName = resources.GetString("lstSystemFile.AccessibleName")
        Me.lstSystemFile.Anchor = CType(resources.GetObject("lstSystemFile.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lstSystemFile.BackgroundImage = CType(resources.GetObject("lstSystemFile.BackgroundImage"), System.Drawing.Image)
        Me.lstSystemFile.ColumnWidth = CType(resources.GetObject("lstSystemFile.ColumnWidth"), Integer)
        Me.lstSystemFile.Dock = CType(resources.GetObject("lstSystemFile.Dock"), System.Windows.Forms.DockStyle)
        Me.lstSystemFile.Enabled = CType(resources.GetObject("lstSystemFile.Enabled"), Boolean)
        Me.lstSystemFile.Font = CType(resources.GetObject("lstSystemFile.Font"), System.Drawing.Font)
        Me.lstSystemFile.HorizontalExtent = CType(resources.GetObject("lstSystemFile.HorizontalExtent"), Integer)
        Me.lstSystemFile.HorizontalScrollbar = CType(resources.GetObject("lstSystemFile.HorizontalScrollbar"), Boolean)
        Me.lstSystemFile.ImeMode = CType(resources.GetObject("lstSystemFile.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lstSystemFile.IntegralHeight = CType(resources.GetObject("lstSystemFile.IntegralHeight"), Boolean)
        Me.lstSystemFile.ItemHeight = CType(resources.GetObject("lstSystemFile.ItemHeight"), Integer)
        Me.lstSystemFile.Location = CType(resources.GetObject("lstSystemFile.Location"), System.Drawing.Point)
        Me.lstSystemFile.Name = "lstSystemFile"
        Me.lstSystemFile.RightToLeft = CType(resources.GetObject("lstSystemFile.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lstSystemFile.ScrollAlwaysVisible = CType(resources.GetObject("lstSystemFile.ScrollAlwaysVisible"), Boolean)
        Me.lstSystemFile.Size = CType(resources.GetObject("lstSystemFile.Size"), System.Drawing.Size)
        Me.lstSystemFile.TabIndex = CType(resources.GetObject("lstSystemFile.TabIndex"), Integer)
        Me.ToolTip1.SetToolTip(Me.lstSystemFile, resources.GetString("lstSystemFile.ToolTip"))
        Me.lstSystemFile.Visible = CType(resources.GetObject("lstSystemFile.Visible"), Boolean)
        '
        'TabPage1
        '
        Me.TabPage1.AccessibleDescription = resources.GetString("TabPage1.AccessibleDescription")
        Me.TabPage1.AccessibleName = resources.GetString("TabPage1.AccessibleName")
        Me.TabPage1.Anchor = CType(resources.GetObject("TabPage1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TabPage1.AutoScroll = CType(resources.GetObject("TabPage1.AutoScroll"), Boolean)
        Me.TabPage1.AutoScrollMargin = CType(resources.GetObject("TabPage1.AutoScrollMargin"), System.Drawing.Size)
        Me.TabPage1.AutoScrollMinSize = CType(resources.GetObject("TabPage1.AutoScrollMinSize"), System.Drawing.Size)
        Me.TabPage1.BackgroundImage = CType(resources.GetObject("TabPage1.BackgroundImage"), System.Drawing.Image)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.Panel3.Controls.Add(Me.lblConnectionString)
        Me.Panel3.Controls.Add(Me.lnkReset)
        Me.TabPage1.Controls.Add(Me.pnlRunScript)
        Me.TabPage1.Dock = CType(resources.GetObject("TabPage1.Dock"), System.Windows.Forms.DockStyle)
        Me.TabPage1.Enabled = CType(resources.GetObject("TabPage1.Enabled"), Boolean)
        Me.TabPage1.Font = CType(resources.GetObject("TabPage1.Font"), System.Drawing.Font)
        Me.TabPage1.ImageIndex = CType(resources.GetObject("TabPage1.ImageIndex"), Integer)
        Me.TabPage1.ImeMode = CType(resources.GetObject("TabPage1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TabPage1.Location = CType(resources.GetObject("TabPage1.Location"), System.Drawing.Point)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.RightToLeft = CType(resources.GetObject("TabPage1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TabPage1.Size = CType(resources.GetObject("TabPage1.Size"), System.Drawing.Size)
        Me.TabPage1.TabIndex = CType(resources.GetObject("TabPage1.TabIndex"), Integer)
        Me.TabPage1.Text = resources.GetString("TabPage1.Text")
        Me.ToolTip1.SetToolTip(Me.TabPage1, resources.GetString("TabPage1.ToolTip"))
        Me.TabPage1.ToolTipText = resources.GetString("TabPage1.ToolTipText")
        Me.TabPage1.Visible = CType(resources.GetObject("TabPage1.Visible"), Boolean)
        '
        'Panel3
        '
        Me.Panel3.AccessibleDescription = resources.GetString("Panel3.AccessibleDescription")
        Me.Panel3.AccessibleName = resources.GetString("Panel3.AccessibleName")
        Me.Panel3.Anchor = CType(resources.GetObject("Panel3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Panel3.AutoScroll = CType(resources.GetObject("Panel3.AutoScroll"), Boolean)
        Me.Panel3.AutoScrollMargin = CType(resources.GetObject("Panel3.AutoScrollMargin"), System.Drawing.Size)
        Me.Panel3.AutoScrollMinSize = CType(resources.GetObject("Panel3.AutoScrollMinSize"), System.Drawing.Size)
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Dock = CType(resources.GetObject("Panel3.Dock"), System.Windows.Forms.DockStyle)
        Me.Panel3.Enabled = CType(resources.GetObject("Panel3.Enabled"), Boolean)
        Me.Panel3.Font = CType(resources.GetObject("Panel3.Font"), System.Drawing.Font)
        Me.Panel3.ImeMode = CType(resources.GetObject("Panel3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Panel3.Location = CType(resources.GetObject("Panel3.Location"), System.Drawing.Point)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.RightToLeft = CType(resources.GetObject("Panel3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Panel3.Size = CType(resources.GetObject("Panel3.Size"), System.Drawing.Size)
        Me.Panel3.TabIndex = CType(resources.GetObject("Panel3.TabIndex"), Integer)
        Me.Panel3.Text = resources.GetString("Panel3.Text")
        Me.ToolTip1.SetToolTip(Me.Panel3, resources.GetString("Panel3.ToolTip"))
        Me.Panel3.Visible = CType(resources.GetObject("Panel3.Visible"), Boolean)
        '
        'pnlRunScript
        '
        Me.pnlRunScript.AccessibleDescription = resources.GetString("pnlRunScript.AccessibleDescription")
        Me.pnlRunScript.AccessibleName = resources.GetString("pnlRunScript.AccessibleName")
        Me.pnlRunScript.Anchor = CType(resources.GetObject("pnlRunScript.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pnlRunScript.AutoScroll = CType(resources.GetObject("pnlRunScript.AutoScroll"), Boolean)
        Me.pnlRunScript.AutoScrollMargin = CType(resources.GetObject("pnlRunScript.AutoScrollMargin"), System.Drawing.Size)
        Me.pnlRunScript.AutoScrollMinSize = CType(resources.GetObject("pnlRunScript.AutoScrollMinSize"), System.Drawing.Size)
        Me.pnlRunScript.BackColor = System.Drawing.Color.Azure
        Me.pnlRunScript.BackgroundImage = CType(resources.GetObject("pnlRunScript.BackgroundImage"), System.Drawing.Image)
        Me.pnlRunScript.Controls.Add(Me.lblAddress)
        Me.pnlRunScript.Controls.Add(Me.txtDatabaseName)
        Me.pnlRunScript.Controls.Add(Me.lblDataBaseName)
        Me.pnlRunScript.Controls.Add(Me.lblPassword)
        Me.pnlRunScript.Controls.Add(Me.lblUserName)
        Me.pnlRunScript.Controls.Add(Me.btnOpenFile)
        Me.pnlRunScript.Controls.Add(Me.txtserver)
        Me.pnlRunScript.Controls.Add(Me.btnExecution)
        Me.pnlRunScript.Controls.Add(Me.txtPassword)
        Me.pnlRunScript.Controls.Add(Me.txtUserName)
        Me.pnlRunScript.Controls.Add(Me.txtScript)
        Me.pnlRunScript.Controls.Add(Me.lblserver)
        Me.pnlRunScript.Dock = CType(resources.GetObject("pnlRunScript.Dock"), System.Windows.Forms.DockStyle)
        Me.pnlRunScript.Enabled = CType(resources.GetObject("pnlRunScript.Enabled"), Boolean)
        Me.pnlRunScript.Font = CType(resources.GetObject("pnlRunScript.Font"), System.Drawing.Font)
        Me.pnlRunScript.ImeMode = CType(resources.GetObject("pnlRunScript.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pnlRunScript.Location = CType(resources.GetObject("pnlRunScript.Location"), System.Drawing.Point)
        Me.pnlRunScript.Name = "pnlRunScript"
        Me.pnlRunScript.RightToLeft = CType(resources.GetObject("pnlRunScript.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pnlRunScript.Size = CType(resources.GetObject("pnlRunScript.Size"), System.Drawing.Size)
        Me.pnlRunScript.TabIndex = CType(resources.GetObject("pnlRunScript.TabIndex"), Integer)
        Me.pnlRunScript.Text = resources.GetString("pnlRunScript.Text")
        Me.ToolTip1.SetToolTip(Me.pnlRunScript, resources.GetString("pnlRunScript.ToolTip"))
        Me.pnlRunScript.Visible = CType(resources.GetObject("pnlRunScript.Visible"), Boolean)
        '
        'lblAddress
        '
        Me.lblAddress.AccessibleDescription = resources.GetString("lblAddress.AccessibleDescription")
        Me.lblAddress.AccessibleName = resources.GetString("lblAddress.AccessibleName")
        Me.lblAddress.Anchor = CType(resources.GetObject("lblAddress.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblAddress.AutoSize = CType(resources.GetObject("lblAddress.AutoSize"), Boolean)
        Me.lblAddress.Dock = CType(resources.GetObject("lblAddress.Dock"), System.Windows.Forms.DockStyle)
        Me.lblAddress.Enabled = CType(resources.GetObject("lblAddress.Enabled"), Boolean)
        Me.lblAddress.Font = CType(resources.GetObject("lblAddress.Font"), System.Drawing.Font)
        Me.lblAddress.Image = CType(resources.GetObject("lblAddress.Image"), System.Drawing.Image)
        Me.lblAddress.ImageAlign = CType(resources.GetObject("lblAddress.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblAddress.ImageIndex = CType(resources.GetObject("lblAddress.ImageIndex"), Integer)
        Me.lblAddress.ImeMode = CType(resources.GetObject("lblAddress.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblAddress.Location = CType(resources.GetObject("lblAddress.Location"), System.Drawing.Point)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.RightToLeft = CType(resources.GetObject("lblAddress.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblAddress.Size = CType(resources.GetObject("lblAddress.Size"), System.Drawing.Size)
        Me.lblAddress.TabIndex = CType(resources.GetObject("lblAddress.TabIndex"), Integer)
        Me.lblAddress.Text = resources.GetString("lblAddress.Text")
        Me.lblAddress.TextAlign = CType(resources.GetObject("lblAddress.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.lblAddress, resources.GetString("lblAddress.ToolTip"))
        Me.lblAddress.Visible = CType(resources.GetObject("lblAddress.Visible"), Boolean)
        '
        'txtDatabaseName
        '
        Me.txtDatabaseName.AccessibleDescription = resources.GetString("txtDatabaseName.AccessibleDescription")
        Me.txtDatabaseName.AccessibleName = resources.GetString("txtDatabaseName.AccessibleName")
        Me.txtDatabaseName.Anchor = CType(resources.GetObject("txtDatabaseName.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtDatabaseName.AutoSize = CType(resources.GetObject("txtDatabaseName.AutoSize"), Boolean)
        Me.txtDatabaseName.BackgroundImage = CType(resources.GetObject("txtDatabaseName.BackgroundImage"), System.Drawing.Image)
        Me.txtDatabaseName.Dock = CType(resources.GetObject("txtDatabaseName.Dock"), System.Windows.Forms.DockStyle)
        Me.txtDatabaseName.Enabled = CType(resources.GetObject("txtDatabaseName.Enabled"), Boolean)
        Me.txtDatabaseName.Font = CType(resources.GetObject("txtDatabaseName.Font"), System.Drawing.Font)
        Me.txtDatabaseName.ImeMode = CType(resources.GetObject("txtDatabaseName.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtDatabaseName.Location = CType(resources.GetObject("txtDatabaseName.Location"), System.Drawing.Point)
        Me.txtDatabaseName.MaxLength = CType(resources.GetObject("txtDatabaseName.MaxLength"), Integer)
        Me.txtDatabaseName.Multiline = CType(resources.GetObject("txtDatabaseName.Multiline"), Boolean)
        Me.txtDatabaseName.Name = "txtDatabaseName"
        Me.txtDatabaseName.PasswordChar = CType(resources.GetObject("txtDatabaseName.PasswordChar"), Char)
        Me.txtDatabaseName.RightToLeft = CType(resources.GetObject("txtDatabaseName.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtDatabaseName.ScrollBars = CType(resources.GetObject("txtDatabaseName.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtDatabaseName.Size = CType(resources.GetObject("txtDatabaseName.Size"), System.Drawing.Size)
        Me.txtDatabaseName.TabIndex = CType(resources.GetObject("txtDatabaseName.TabIndex"), Integer)
        Me.txtDatabaseName.Text = resources.GetString("txtDatabaseName.Text")
        Me.txtDatabaseName.TextAlign = CType(resources.GetObject("txtDatabaseName.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip1.SetToolTip(Me.txtDatabaseName, resources.GetString("txtDatabaseName.ToolTip"))
        Me.txtDatabaseName.Visible = CType(resources.GetObject("txtDatabaseName.Visible"), Boolean)
        Me.txtDatabaseName.WordWrap = CType(resources.GetObject("txtDatabaseName.WordWrap"), Boolean)
        '
        'lblDataBaseName
        '
        Me.lblDataBaseName.AccessibleDescription = resources.GetString("lblDataBaseName.AccessibleDescription")
        Me.lblDataBaseName.AccessibleName = resources.GetString("lblDataBaseName.AccessibleName")
        Me.lblDataBaseName.Anchor = CType(resources.GetObject("lblDataBaseName.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblDataBaseName.AutoSize = CType(resources.GetObject("lblDataBaseName.AutoSize"), Boolean)
        Me.lblDataBaseName.Dock = CType(resources.GetObject("lblDataBaseName.Dock"), System.Windows.Forms.DockStyle)
        Me.lblDataBaseName.Enabled = CType(resources.GetObject("lblDataBaseName.Enabled"), Boolean)
        Me.lblDataBaseName.Font = CType(resources.GetObject("lblDataBaseName.Font"), System.Drawing.Font)
        Me.lblDataBaseName.Image = CType(resources.GetObject("lblDataBaseName.Image"), System.Drawing.Image)
        Me.lblDataBaseName.ImageAlign = CType(resources.GetObject("lblDataBaseName.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblDataBaseName.ImageIndex = CType(resources.GetObject("lblDataBaseName.ImageIndex"), Integer)
        Me.lblDataBaseName.ImeMode = CType(resources.GetObject("lblDataBaseName.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblDataBaseName.Location = CType(resources.GetObject("lblDataBaseName.Location"), System.Drawing.Point)
        Me.lblDataBaseName.Name = "lblDataBaseName"
        Me.lblDataBaseName.RightToLeft = CType(resources.GetObject("lblDataBaseName.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblDataBaseName.Size = CType(resources.GetObject("lblDataBaseName.Size"), System.Drawing.Size)
        Me.lblDataBaseName.TabIndex = CType(resources.GetObject("lblDataBaseName.TabIndex"), Integer)
        Me.lblDataBaseName.Text = resources.GetString("lblDataBaseName.Text")
        Me.lblDataBaseName.TextAlign = CType(resources.GetObject("lblDataBaseName.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.lblDataBaseName, resources.GetString("lblDataBaseName.ToolTip"))
        Me.lblDataBaseName.Visible = CType(resources.GetObject("lblDataBaseName.Visible"), Boolean)
        '
        'lblPassword
        '
        Me.lblPassword.AccessibleDescription = resources.GetString("lblPassword.AccessibleDescription")
        Me.lblPassword.AccessibleName = resources.GetString("lblPassword.AccessibleName")
        Me.lblPassword.Anchor = CType(resources.GetObject("lblPassword.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblPassword.AutoSize = CType(resources.GetObject("lblPassword.AutoSize"), Boolean)
        Me.lblPassword.Dock = CType(resources.GetObject("lblPassword.Dock"), System.Windows.Forms.DockStyle)
        Me.lblPassword.Enabled = CType(resources.GetObject("lblPassword.Enabled"), Boolean)
        Me.lblPassword.Font = CType(resources.GetObject("lblPassword.Font"), System.Drawing.Font)
        Me.lblPassword.Image = CType(resources.GetObject("lblPassword.Image"), System.Drawing.Image)
        Me.lblPassword.ImageAlign = CType(resources.GetObject("lblPassword.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblPassword.ImageIndex = CType(resources.GetObject("lblPassword.ImageIndex"), Integer)
        Me.lblPassword.ImeMode = CType(resources.GetObject("lblPassword.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblPassword.Location = CType(resources.GetObject("lblPassword.Location"), System.Drawing.Point)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.RightToLeft = CType(resources.GetObject("lblPassword.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblPassword.Size = CType(resources.GetObject("lblPassword.Size"), System.Drawing.Size)
        Me.lblPassword.TabIndex = CType(resources.GetObject("lblPassword.TabIndex"), Integer)
        Me.lblPassword.Text = resources.GetString("lblPassword.Text")
        Me.lblPassword.TextAlign = CType(resources.GetObject("lblPassword.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.lblPassword, resources.GetString("lblPassword.ToolTip"))
        Me.lblPassword.Visible = CType(resources.GetObject("lblPassword.Visible"), Boolean)
        '
        'lblUserName
        '
        Me.lblUserName.AccessibleDescription = resources.GetString("lblUserName.AccessibleDescription")
        Me.lblUserName.AccessibleName = resources.GetString("lblUserName.AccessibleName")
        Me.lblUserName.Anchor = CType(resources.GetObject("lblUserName.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblUserName.AutoSize = CType(resources.GetObject("lblUserName.AutoSize"), Boolean)
        Me.lblUserName.Dock = CType(resources.GetObject("lblUserName.Dock"), System.Windows.Forms.DockStyle)
        Me.lblUserName.Enabled = CType(resources.GetObject("lblUserName.Enabled"), Boolean)
        Me.lblUserName.Font = CType(resources.GetObject("lblUserName.Font"), System.Drawing.Font)
        Me.lblUserName.Image = CType(resources.GetObject("lblUserName.Image"), System.Drawing.Image)
        Me.lblUserName.ImageAlign = CType(resources.GetObject("lblUserName.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblUserName.ImageIndex = CType(resources.GetObject("lblUserName.ImageIndex"), Integer)
        Me.lblUserName.ImeMode = CType(resources.GetObject("lblUserName.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblUserName.Location = CType(resources.GetObject("lblUserName.Location"), System.Drawing.Point)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.RightToLeft = CType(resources.GetObject("lblUserName.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblUserName.Size = CType(resources.GetObject("lblUserName.Size"), System.Drawing.Size)
        Me.lblUserName.TabIndex = CType(resources.GetObject("lblUserName.TabIndex"), Integer)
        Me.lblUserName.Text = resources.GetString("lblUserName.Text")
        Me.lblUserName.TextAlign = CType(resources.GetObject("lblUserName.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.lblUserName, resources.GetString("lblUserName.ToolTip"))
        Me.lblUserName.Visible = CType(resources.GetObject("lblUserName.Visible"), Boolean)
        '
        'btnOpenFile
        '
        Me.btnOpenFile.AccessibleDescription = resources.GetString("btnOpenFile.AccessibleDescription")
        Me.btnOpenFile.AccessibleName = resources.GetString("btnOpenFile.AccessibleName")
        Me.btnOpenFile.Anchor = CType(resources.GetObject("btnOpenFile.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnOpenFile.BackColor = System.Drawing.SystemColors.Control
        Me.btnOpenFile.BackgroundImage = CType(resources.GetObject("btnOpenFile.BackgroundImage"), System.Drawing.Image)
        Me.btnOpenFile.Dock = CType(resources.GetObject("btnOpenFile.Dock"), System.Windows.Forms.DockStyle)
        Me.btnOpenFile.Enabled = CType(resources.GetObject("btnOpenFile.Enabled"), Boolean)
        Me.btnOpenFile.FlatStyle = CType(resources.GetObject("btnOpenFile.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnOpenFile.Font = CType(resources.GetObject("btnOpenFile.Font"), System.Drawing.Font)
        Me.btnOpenFile.Image = CType(resources.GetObject("btnOpenFile.Image"), System.Drawing.Image)
        Me.btnOpenFile.ImageAlign = CType(resources.GetObject("btnOpenFile.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnOpenFile.ImageIndex = CType(resources.GetObject("btnOpenFile.ImageIndex"), Integer)
        Me.btnOpenFile.ImeMode = CType(resources.GetObject("btnOpenFile.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnOpenFile.Location = CType(resources.GetObject("btnOpenFile.Location"), System.Drawing.Point)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.RightToLeft = CType(resources.GetObject("btnOpenFile.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnOpenFile.Size = CType(resources.GetObject("btnOpenFile.Size"), System.Drawing.Size)
        Me.btnOpenFile.TabIndex = CType(resources.GetObject("btnOpenFile.TabIndex"), Integer)
        Me.btnOpenFile.Text = resources.GetString("btnOpenFile.Text")
        Me.btnOpenFile.TextAlign = CType(resources.GetObject("btnOpenFile.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.btnOpenFile, resources.GetString("btnOpenFile.ToolTip"))
        Me.btnOpenFile.Visible = CType(resources.GetObject("btnOpenFile.Visible"), Boolean)
        '
        'txtserver
        '
        Me.txtserver.AccessibleDescription = resources.GetString("txtserver.AccessibleDescription")
        Me.txtserver.AccessibleName = resources.GetString("txtserver.AccessibleName")
        Me.txtserver.Anchor = CType(resources.GetObject("txtserver.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtserver.AutoSize = CType(resources.GetObject("txtserver.AutoSize"), Boolean)
        Me.txtserver.BackgroundImage = CType(resources.GetObject("txtserver.BackgroundImage"), System.Drawing.Image)
        Me.txtserver.Dock = CType(resources.GetObject("txtserver.Dock"), System.Windows.Forms.DockStyle)
        Me.txtserver.Enabled = CType(resources.GetObject("txtserver.Enabled"), Boolean)
        Me.txtserver.Font = CType(resources.GetObject("txtserver.Font"), System.Drawing.Font)
        Me.txtserver.ImeMode = CType(resources.GetObject("txtserver.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtserver.Location = CType(resources.GetObject("txtserver.Location"), System.Drawing.Point)
        Me.txtserver.MaxLength = CType(resources.GetObject("txtserver.MaxLength"), Integer)
        Me.txtserver.Multiline = CType(resources.GetObject("txtserver.Multiline"), Boolean)
        Me.txtserver.Name = "txtserver"
        Me.txtserver.PasswordChar = CType(resources.GetObject("txtserver.PasswordChar"), Char)
        Me.txtserver.RightToLeft = CType(resources.GetObject("txtserver.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtserver.ScrollBars = CType(resources.GetObject("txtserver.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtserver.Size = CType(resources.GetObject("txtserver.Size"), System.Drawing.Size)
        Me.txtserver.TabIndex = CType(resources.GetObject("txtserver.TabIndex"), Integer)
        Me.txtserver.Text = resources.GetString("txtserver.Text")
        Me.txtserver.TextAlign = CType(resources.GetObject("txtserver.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip1.SetToolTip(Me.txtserver, resources.GetString("txtserver.ToolTip"))
        Me.txtserver.Visible = CType(resources.GetObject("txtserver.Visible"), Boolean)
        Me.txtserver.WordWrap = CType(resources.GetObject("txtserver.WordWrap"), Boolean)
        '
        'btnExecution
        '
        Me.btnExecution.AccessibleDescription = resources.GetString("btnExecution.AccessibleDescription")
        Me.btnExecution.AccessibleName = resources.GetString("btnExecution.AccessibleName")
        Me.btnExecution.Anchor = CType(resources.GetObject("btnExecution.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnExecution.BackColor = System.Drawing.SystemColors.Control
        Me.btnExecution.BackgroundImage = CType(resources.GetObject("btnExecution.BackgroundImage"), System.Drawing.Image)
        Me.btnExecution.Dock = CType(resources.GetObject("btnExecution.Dock"), System.Windows.Forms.DockStyle)
        Me.btnExecution.Enabled = CType(resources.GetObject("btnExecution.Enabled"), Boolean)
        Me.btnExecution.FlatStyle = CType(resources.GetObject("btnExecution.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnExecution.Font = CType(resources.GetObject("btnExecution.Font"), System.Drawing.Font)
        Me.btnExecution.Image = CType(resources.GetObject("btnExecution.Image"), System.Drawing.Image)
        Me.btnExecution.ImageAlign = CType(resources.GetObject("btnExecution.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnExecution.ImageIndex = CType(resources.GetObject("btnExecution.ImageIndex"), Integer)
        Me.btnExecution.ImeMode = CType(resources.GetObject("btnExecution.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnExecution.Location = CType(resources.GetObject("btnExecution.Location"), System.Drawing.Point)
        Me.btnExecution.Name = "btnExecution"
        Me.btnExecution.RightToLeft = CType(resources.GetObject("btnExecution.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnExecution.Size = CType(resources.GetObject("btnExecution.Size"), System.Drawing.Size)
        Me.btnExecution.TabIndex = CType(resources.GetObject("btnExecution.TabIndex"), Integer)
        Me.btnExecution.Text = resources.GetString("btnExecution.Text")
        Me.btnExecution.TextAlign = CType(resources.GetObject("btnExecution.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.btnExecution, resources.GetString("btnExecution.ToolTip"))
        Me.btnExecution.Visible = CType(resources.GetObject("btnExecution.Visible"), Boolean)
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = resources.GetString("txtPassword.AccessibleDescription")
        Me.txtPassword.AccessibleName = resources.GetString("txtPassword.AccessibleName")
        Me.txtPassword.Anchor = CType(resources.GetObject("txtPassword.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.AutoSize = CType(resources.GetObject("txtPassword.AutoSize"), Boolean)
        Me.txtPassword.BackgroundImage = CType(resources.GetObject("txtPassword.BackgroundImage"), System.Drawing.Image)
        Me.txtPassword.Dock = CType(resources.GetObject("txtPassword.Dock"), System.Windows.Forms.DockStyle)
        Me.txtPassword.Enabled = CType(resources.GetObject("txtPassword.Enabled"), Boolean)
        Me.txtPassword.Font = CType(resources.GetObject("txtPassword.Font"), System.Drawing.Font)
        Me.txtPassword.ImeMode = CType(resources.GetObject("txtPassword.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtPassword.Location = CType(resources.GetObject("txtPassword.Location"), System.Drawing.Point)
        Me.txtPassword.MaxLength = CType(resources.GetObject("txtPassword.MaxLength"), Integer)
        Me.txtPassword.Multiline = CType(resources.GetObject("txtPassword.Multiline"), Boolean)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = CType(resources.GetObject("txtPassword.PasswordChar"), Char)
        Me.txtPassword.RightToLeft = CType(resources.GetObject("txtPassword.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtPassword.ScrollBars = CType(resources.GetObject("txtPassword.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtPassword.Size = CType(resources.GetObject("txtPassword.Size"), System.Drawing.Size)
        Me.txtPassword.TabIndex = CType(resources.GetObject("txtPassword.TabIndex"), Integer)
        Me.txtPassword.Text = resources.GetString("txtPassword.Text")
        Me.txtPassword.TextAlign = CType(resources.GetObject("txtPassword.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip1.SetToolTip(Me.txtPassword, resources.GetString("txtPassword.ToolTip"))
        Me.txtPassword.Visible = CType(resources.GetObject("txtPassword.Visible"), Boolean)
        Me.txtPassword.WordWrap = CType(resources.GetObject("txtPassword.WordWrap"), Boolean)
        '
        'txtUserName
        '
        Me.txtUserName.AccessibleDescription = resources.GetString("txtUserName.AccessibleDescription")
        Me.txtUserName.AccessibleName = resources.GetString("txtUserName.AccessibleName")
        Me.txtUserName.Anchor = CType(resources.GetObject("txtUserName.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.AutoSize = CType(resources.GetObject("txtUserName.AutoSize"), Boolean)
        Me.txtUserName.BackgroundImage = CType(resources.GetObject("txtUserName.BackgroundImage"), System.Drawing.Image)
        Me.txtUserName.Dock = CType(resources.GetObject("txtUserName.Dock"), System.Windows.Forms.DockStyle)
        Me.txtUserName.Enabled = CType(resources.GetObject("txtUserName.Enabled"), Boolean)
        Me.txtUserName.Font = CType(resources.GetObject("txtUserName.Font"), System.Drawing.Font)
        Me.txtUserName.ImeMode = CType(resources.GetObject("txtUserName.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtUserName.Location = CType(resources.GetObject("txtUserName.Location"), System.Drawing.Point)
        Me.txtUserName.MaxLength = CType(resources.GetObject("txtUserName.MaxLength"), Integer)
        Me.txtUserName.Multiline = CType(resources.GetObject("txtUserName.Multiline"), Boolean)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.PasswordChar = CType(resources.GetObject("txtUserName.PasswordChar"), Char)
        Me.txtUserName.RightToLeft = CType(resources.GetObject("txtUserName.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtUserName.ScrollBars = CType(resources.GetObject("txtUserName.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtUserName.Size = CType(resources.GetObject("txtUserName.Size"), System.Drawing.Size)
        Me.txtUserName.TabIndex = CType(resources.GetObject("txtUserName.TabIndex"), Integer)
        Me.txtUserName.Text = resources.GetString("txtUserName.Text")
        Me.txtUserName.TextAlign = CType(resources.GetObject("txtUserName.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip1.SetToolTip(Me.txtUserName, resources.GetString("txtUserName.ToolTip"))
        Me.txtUserName.Visible = CType(resources.GetObject("txtUserName.Visible"), Boolean)
        Me.txtUserName.WordWrap = CType(resources.GetObject("txtUserName.WordWrap"), Boolean)
        '
        'txtScript
        '
        Me.txtScript.AccessibleDescription = resources.GetString("txtScript.AccessibleDescription")
        Me.txtScript.AccessibleName = resources.GetString("txtScript.AccessibleName")
        Me.txtScript.Anchor = CType(resources.GetObject("txtScript.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtScript.AutoSize = CType(resources.GetObject("txtScript.AutoSize"), Boolean)
        Me.txtScript.BackgroundImage = CType(resources.GetObject("txtScript.BackgroundImage"), System.Drawing.Image)
        Me.txtScript.Dock = CType(resources.GetObject("txtScript.Dock"), System.Windows.Forms.DockStyle)
        Me.txtScript.Enabled = CType(resources.GetObject("txtScript.Enabled"), Boolean)
        Me.txtScript.Font = CType(resources.GetObject("txtScript.Font"), System.Drawing.Font)
        Me.txtScript.ImeMode = CType(resources.GetObject("txtScript.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtScript.Location = CType(resources.GetObject("txtScript.Location"), System.Drawing.Point)
        Me.txtScript.MaxLength = CType(resources.GetObject("txtScript.MaxLength"), Integer)
        Me.txtScript.Multiline = CType(resources.GetObject("txtScript.Multiline"), Boolean)
        Me.txtScript.Name = "txtScript"
        Me.txtScript.PasswordChar = CType(resources.GetObject("txtScript.PasswordChar"), Char)
        Me.txtScript.ReadOnly = True
        Me.txtScript.RightToLeft = CType(resources.GetObject("txtScript.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtScript.ScrollBars = CType(resources.GetObject("txtScript.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtScript.Size = CType(resources.GetObject("txtScript.Size"), System.Drawing.Size)
        Me.txtScript.TabIndex = CType(resources.GetObject("txtScript.TabIndex"), Integer)
        Me.txtScript.Text = resources.GetString("txtScript.Text")
        Me.txtScript.TextAlign = CType(resources.GetObject("txtScript.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip1.SetToolTip(Me.txtScript, resources.GetString("txtScript.ToolTip"))
        Me.txtScript.Visible = CType(resources.GetObject("txtScript.Visible"), Boolean)
        Me.txtScript.WordWrap = CType(resources.GetObject("txtScript.WordWrap"), Boolean)
        '
        'lblserver
        '
        Me.lblserver.AccessibleDescription = resources.GetString("lblserver.AccessibleDescription")
        Me.lblserver.AccessibleName = resources.GetString("lblserver.AccessibleName")
        Me.lblserver.Anchor = CType(resources.GetObject("lblserver.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblserver.AutoSize = CType(resources.GetObject("lblserver.AutoSize"), Boolean)
        Me.lblserver.Dock = CType(resources.GetObject("lblserver.Dock"), System.Windows.Forms.DockStyle)
        Me.lblserver.Enabled = CType(resources.GetObject("lblserver.Enabled"), Boolean)
        Me.lblserver.Font = CType(resources.GetObject("lblserver.Font"), System.Drawing.Font)
        Me.lblserver.Image = CType(resources.GetObject("lblserver.Image"), System.Drawing.Image)
        Me.lblserver.ImageAlign = CType(resources.GetObject("lblserver.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblserver.ImageIndex = CType(resources.GetObject("lblserver.ImageIndex"), Integer)
        Me.lblserver.ImeMode = CType(resources.GetObject("lblserver.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblserver.Location = CType(resources.GetObject("lblserver.Location"), System.Drawing.Point)
        Me.lblserver.Name = "lblserver"
        Me.lblserver.RightToLeft = CType(resources.GetObject("lblserver.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblserver.Size = CType(resources.GetObject("lblserver.Size"), System.Drawing.Size)
        Me.lblserver.TabIndex = CType(resources.GetObject("lblserver.TabIndex"), Integer)
        Me.lblserver.Text = resources.GetString("lblserver.Text")
        Me.lblserver.TextAlign = CType(resources.GetObject("lblserver.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.lblserver, resources.GetString("lblserver.ToolTip"))
        Me.lblserver.Visible = CType(resources.GetObject("lblserver.Visible"), Boolean)
        '
        'lnkConfig
        '
        Me.lnkConfig.AccessibleDescription = resources.GetString("lnkConfig.AccessibleDescription")
        Me.lnkConfig.AccessibleName = resources.GetString("lnkConfig.AccessibleName")
        Me.lnkConfig.Anchor = CType(resources.GetObject("lnkConfig.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lnkConfig.AutoSize = CType(resources.GetObject("lnkConfig.AutoSize"), Boolean)
        Me.lnkConfig.Dock = CType(resources.GetObject("lnkConfig.Dock"), System.Windows.Forms.DockStyle)
        Me.lnkConfig.Enabled = CType(resources.GetObject("lnkConfig.Enabled"), Boolean)
        Me.lnkConfig.Font = CType(resources.GetObject("lnkConfig.Font"), System.Drawing.Font)
        Me.lnkConfig.Image = CType(resources.GetObject("lnkConfig.Image"), System.Drawing.Image)
        Me.lnkConfig.ImageAlign = CType(resources.GetObject("lnkConfig.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lnkConfig.ImageIndex = CType(resources.GetObject("lnkConfig.ImageIndex"), Integer)
        Me.lnkConfig.ImeMode = CType(resources.GetObject("lnkConfig.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lnkConfig.LinkArea = CType(resources.GetObject("lnkConfig.LinkArea"), System.Windows.Forms.LinkArea)
        Me.lnkConfig.Location = CType(resources.GetObject("lnkConfig.Location"), System.Drawing.Point)
        Me.lnkConfig.Name = "lnkConfig"
        Me.lnkConfig.RightToLeft = CType(resources.GetObject("lnkConfig.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lnkConfig.Size = CType(resources.GetObject("lnkConfig.Size"), System.Drawing.Size)
        Me.lnkConfig.TabIndex = CType(resources.GetObject("lnkConfig.TabIndex"), Integer)
        Me.lnkConfig.TabStop = True
        Me.lnkConfig.Text = resources.GetString("lnkConfig.Text")
        Me.lnkConfig.TextAlign = CType(resources.GetObject("lnkConfig.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.lnkConfig, resources.GetString("lnkConfig.ToolTip"))
        Me.lnkConfig.Visible = CType(resources.GetObject("lnkConfig.Visible"), Boolean)
        '
        'lblConnectionString
        '
        Me.lblConnectionString.AccessibleDescription = resources.GetString("lblConnectionString.AccessibleDescription")
        Me.lblConnectionString.AccessibleName = resources.GetString("lblConnectionString.AccessibleName")
        Me.lblConnectionString.Anchor = CType(resources.GetObject("lblConnectionString.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblConnectionString.AutoSize = CType(resources.GetObject("lblConnectionString.AutoSize"), Boolean)
        Me.lblConnectionString.Dock = CType(resources.GetObject("lblConnectionString.Dock"), System.Windows.Forms.DockStyle)
        Me.lblConnectionString.Enabled = CType(resources.GetObject("lblConnectionString.Enabled"), Boolean)
        Me.lblConnectionString.Font = CType(resources.GetObject("lblConnectionString.Font"), System.Drawing.Font)
        Me.lblConnectionString.Image = CType(resources.GetObject("lblConnectionString.Image"), System.Drawing.Image)
        Me.lblConnectionString.ImageAlign = CType(resources.GetObject("lblConnectionString.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblConnectionString.ImageIndex = CType(resources.GetObject("lblConnectionString.ImageIndex"), Integer)
        Me.lblConnectionString.ImeMode = CType(resources.GetObject("lblConnectionString.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblConnectionString.Location = CType(resources.GetObject("lblConnectionString.Location"), System.Drawing.Point)
        Me.lblConnectionString.Name = "lblConnectionString"
        Me.lblConnectionString.RightToLeft = CType(resources.GetObject("lblConnectionString.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblConnectionString.Size = CType(resources.GetObject("lblConnectionString.Size"), System.Drawing.Size)
        Me.lblConnectionString.TabIndex = CType(resources.GetObject("lblConnectionString.TabIndex"), Integer)
        Me.lblConnectionString.Text = resources.GetString("lblConnectionString.Text")
        Me.lblConnectionString.TextAlign = CType(resources.GetObject("lblConnectionString.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.lblConnectionString, resources.GetString("lblConnectionString.ToolTip"))
        Me.lblConnectionString.Visible = CType(resources.GetObject("lblConnectionString.Visible"), Boolean)
        '
        'lnkReset
        '
        Me.lnkReset.AccessibleDescription = resources.GetString("lnkReset.AccessibleDescription")
        Me.lnkReset.AccessibleName = resources.GetString("lnkReset.AccessibleName")
        Me.lnkReset.Anchor = CType(resources.GetObject("lnkReset.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lnkReset.AutoSize = CType(resources.GetObject("lnkReset.AutoSize"), Boolean)
        Me.lnkReset.Dock = CType(resources.GetObject("lnkReset.Dock"), System.Windows.Forms.DockStyle)
        Me.lnkReset.Enabled = CType(resources.GetObject("lnkReset.Enabled"), Boolean)
        Me.lnkReset.Font = CType(resources.GetObject("lnkReset.Font"), System.Drawing.Font)
        Me.lnkReset.Image = CType(resources.GetObject("lnkReset.Image"), System.Drawing.Image)
        Me.lnkReset.ImageAlign = CType(resources.GetObject("lnkReset.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lnkReset.ImageIndex = CType(resources.GetObject("lnkReset.ImageIndex"), Integer)
        Me.lnkReset.ImeMode = CType(resources.GetObject("lnkReset.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lnkReset.LinkArea = CType(resources.GetObject("lnkReset.LinkArea"), System.Windows.Forms.LinkArea)
        Me.lnkReset.Location = CType(resources.GetObject("lnkReset.Location"), System.Drawing.Point)
        Me.lnkReset.Name = "lnkReset"
        Me.lnkReset.RightToLeft = CType(resources.GetObject("lnkReset.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lnkReset.Size = CType(resources.GetObject("lnkReset.Size"), System.Drawing.Size)
        Me.lnkReset.TabIndex = CType(resources.GetObject("lnkReset.TabIndex"), Integer)
        Me.lnkReset.TabStop = True
        Me.lnkReset.Text = resources.GetString("lnkReset.Text")
        Me.lnkReset.TextAlign = CType(resources.GetObject("lnkReset.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.lnkReset, resources.GetString("lnkReset.ToolTip"))
        Me.lnkReset.Visible = CType(resources.GetObject("lnkReset.Visible"), Boolean)
        '
        'ofdSource
        '
        Me.ofdSource.Filter = resources.GetString("ofdSource.Filter")
        Me.ofdSource.Title = resources.GetString("ofdSource.Title")
        '
        'frmManagement
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.Panel2)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmManagement"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.Panel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.pnlRunScript.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
