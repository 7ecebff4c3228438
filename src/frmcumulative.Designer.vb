Partial Class frmcumulative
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
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelMaster As System.Windows.Forms.Panel
    Friend WithEvents PanelDetail As System.Windows.Forms.Panel
    Friend WithEvents grdcumulative As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnColumn As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents SqlCumulative As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents CnCumulative As System.Data.SqlClient.SqlConnection
    Friend WithEvents rdoCompany As System.Windows.Forms.RadioButton
    Friend WithEvents rdoProduct As System.Windows.Forms.RadioButton
    Friend WithEvents rdocompanyProduct As System.Windows.Forms.RadioButton
    Friend WithEvents rdoProductCompany As System.Windows.Forms.RadioButton
    Friend WithEvents chkRial As System.Windows.Forms.CheckBox
    Friend WithEvents chkVazn As System.Windows.Forms.CheckBox
    Friend WithEvents chkTedad As System.Windows.Forms.CheckBox
    Friend WithEvents ChkFreez As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboCompany As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rdoSalCompany As System.Windows.Forms.RadioButton
    Friend WithEvents RdoCompanySal As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rdoCProduct As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPCompany As System.Windows.Forms.RadioButton
    Friend WithEvents chkPercent As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmcumulative))
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.PanelMaster = New System.Windows.Forms.Panel()
        Me.chkPercent = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboCompany = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ChkFreez = New System.Windows.Forms.CheckBox()
        Me.chkTedad = New System.Windows.Forms.CheckBox()
        Me.chkVazn = New System.Windows.Forms.CheckBox()
        Me.chkRial = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoCProduct = New System.Windows.Forms.RadioButton()
        Me.rdoPCompany = New System.Windows.Forms.RadioButton()
        Me.rdoSalCompany = New System.Windows.Forms.RadioButton()
        Me.RdoCompanySal = New System.Windows.Forms.RadioButton()
        Me.rdoCompany = New System.Windows.Forms.RadioButton()
        Me.rdoProduct = New System.Windows.Forms.RadioButton()
        Me.rdocompanyProduct = New System.Windows.Forms.RadioButton()
        Me.rdoProductCompany = New System.Windows.Forms.RadioButton()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnColumn = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.PanelDetail = New System.Windows.Forms.Panel()
        Me.grdcumulative = New Janus.Windows.GridEX.GridEX()
        Me.SqlCumulative = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.CnCumulative = New System.Data.SqlClient.SqlConnection()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PanelMaster.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PanelDetail.SuspendLayout()
        CType(Me.grdcumulative, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 670)
        Me.Splitter1.TabIndex = 0
        Me.Splitter1.TabStop = False
        '
        'PanelMaster
        '
        Me.PanelMaster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.PanelMaster.Controls.Add(Me.PictureBox1)
        Me.PanelMaster.Controls.Add(Me.chkPercent)
        Me.PanelMaster.Controls.Add(Me.Label7)
        Me.PanelMaster.Controls.Add(Me.Label6)
        Me.PanelMaster.Controls.Add(Me.Label5)
        Me.PanelMaster.Controls.Add(Me.Label4)
        Me.PanelMaster.Controls.Add(Me.cboCompany)
        Me.PanelMaster.Controls.Add(Me.Label3)
        Me.PanelMaster.Controls.Add(Me.ChkFreez)
        Me.PanelMaster.Controls.Add(Me.chkTedad)
        Me.PanelMaster.Controls.Add(Me.chkVazn)
        Me.PanelMaster.Controls.Add(Me.chkRial)
        Me.PanelMaster.Controls.Add(Me.Label2)
        Me.PanelMaster.Controls.Add(Me.GroupBox1)
        Me.PanelMaster.Controls.Add(Me.btnExcel)
        Me.PanelMaster.Controls.Add(Me.btnPrint)
        Me.PanelMaster.Controls.Add(Me.Label1)
        Me.PanelMaster.Controls.Add(Me.btnColumn)
        Me.PanelMaster.Controls.Add(Me.btnRefresh)
        Me.PanelMaster.Location = New System.Drawing.Point(0, 0)
        Me.PanelMaster.Name = "PanelMaster"
        Me.PanelMaster.Size = New System.Drawing.Size(1184, 168)
        Me.PanelMaster.TabIndex = 1
        '
        'chkPercent
        '
        Me.chkPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPercent.Location = New System.Drawing.Point(919, 48)
        Me.chkPercent.Name = "chkPercent"
        Me.chkPercent.Size = New System.Drawing.Size(112, 16)
        Me.chkPercent.TabIndex = 21
        Me.chkPercent.Text = "نمايش درصدي"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label7.Location = New System.Drawing.Point(1039, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 24)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "اطلاعات موجودي:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label6.Location = New System.Drawing.Point(1040, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(136, 24)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "اطلاعات آماري-فاكتور:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label5.Location = New System.Drawing.Point(1039, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 24)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "آمار كلان فروش:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(575, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "انتخاب شركت:"
        '
        'cboCompany
        '
        Me.cboCompany.Location = New System.Drawing.Point(344, 8)
        Me.cboCompany.Name = "cboCompany"
        Me.cboCompany.Size = New System.Drawing.Size(224, 22)
        Me.cboCompany.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.PeachPuff
        Me.Label3.Location = New System.Drawing.Point(8, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(328, 16)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Label3"
        '
        'ChkFreez
        '
        Me.ChkFreez.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkFreez.Location = New System.Drawing.Point(1002, 48)
        Me.ChkFreez.Name = "ChkFreez"
        Me.ChkFreez.Size = New System.Drawing.Size(176, 24)
        Me.ChkFreez.TabIndex = 14
        Me.ChkFreez.Text = "ثابت كردن اولين ستون"
        '
        'chkTedad
        '
        Me.chkTedad.Checked = True
        Me.chkTedad.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTedad.Location = New System.Drawing.Point(160, 8)
        Me.chkTedad.Name = "chkTedad"
        Me.chkTedad.Size = New System.Drawing.Size(136, 24)
        Me.chkTedad.TabIndex = 13
        Me.chkTedad.Text = "گزارش براساس تعداد"
        '
        'chkVazn
        '
        Me.chkVazn.Checked = True
        Me.chkVazn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVazn.Location = New System.Drawing.Point(168, 64)
        Me.chkVazn.Name = "chkVazn"
        Me.chkVazn.Size = New System.Drawing.Size(128, 24)
        Me.chkVazn.TabIndex = 12
        Me.chkVazn.Text = "گزارش براساس وزن"
        '
        'chkRial
        '
        Me.chkRial.Checked = True
        Me.chkRial.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRial.Location = New System.Drawing.Point(168, 35)
        Me.chkRial.Name = "chkRial"
        Me.chkRial.Size = New System.Drawing.Size(128, 24)
        Me.chkRial.TabIndex = 11
        Me.chkRial.Text = "گزارش براساس ريال"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(752, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 18)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "F - به معناي فقط قطعي"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.rdoCProduct)
        Me.GroupBox1.Controls.Add(Me.rdoPCompany)
        Me.GroupBox1.Controls.Add(Me.rdoSalCompany)
        Me.GroupBox1.Controls.Add(Me.RdoCompanySal)
        Me.GroupBox1.Controls.Add(Me.rdoCompany)
        Me.GroupBox1.Controls.Add(Me.rdoProduct)
        Me.GroupBox1.Controls.Add(Me.rdocompanyProduct)
        Me.GroupBox1.Controls.Add(Me.rdoProductCompany)
        Me.GroupBox1.Location = New System.Drawing.Point(344, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(696, 112)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'rdoCProduct
        '
        Me.rdoCProduct.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoCProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rdoCProduct.Location = New System.Drawing.Point(360, 88)
        Me.rdoCProduct.Name = "rdoCProduct"
        Me.rdoCProduct.Size = New System.Drawing.Size(160, 24)
        Me.rdoCProduct.TabIndex = 7
        Me.rdoCProduct.Text = "شركت / شعبه - كالا"
        '
        'rdoPCompany
        '
        Me.rdoPCompany.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoPCompany.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rdoPCompany.Location = New System.Drawing.Point(536, 88)
        Me.rdoPCompany.Name = "rdoPCompany"
        Me.rdoPCompany.Size = New System.Drawing.Size(152, 24)
        Me.rdoPCompany.TabIndex = 6
        Me.rdoPCompany.Text = "كالا - شركت / شعبه"
        '
        'rdoSalCompany
        '
        Me.rdoSalCompany.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoSalCompany.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rdoSalCompany.Location = New System.Drawing.Point(536, 56)
        Me.rdoSalCompany.Name = "rdoSalCompany"
        Me.rdoSalCompany.Size = New System.Drawing.Size(152, 24)
        Me.rdoSalCompany.TabIndex = 4
        Me.rdoSalCompany.Text = "سال ماه - شركت/شعبه"
        '
        'RdoCompanySal
        '
        Me.RdoCompanySal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RdoCompanySal.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RdoCompanySal.Location = New System.Drawing.Point(358, 56)
        Me.RdoCompanySal.Name = "RdoCompanySal"
        Me.RdoCompanySal.Size = New System.Drawing.Size(160, 24)
        Me.RdoCompanySal.TabIndex = 5
        Me.RdoCompanySal.Text = "شركت / شعبه - سال ماه"
        '
        'rdoCompany
        '
        Me.rdoCompany.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoCompany.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rdoCompany.Location = New System.Drawing.Point(208, 24)
        Me.rdoCompany.Name = "rdoCompany"
        Me.rdoCompany.Size = New System.Drawing.Size(128, 24)
        Me.rdoCompany.TabIndex = 0
        Me.rdoCompany.Text = "فقط شركت / شعبه"
        '
        'rdoProduct
        '
        Me.rdoProduct.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rdoProduct.Location = New System.Drawing.Point(64, 25)
        Me.rdoProduct.Name = "rdoProduct"
        Me.rdoProduct.Size = New System.Drawing.Size(128, 24)
        Me.rdoProduct.TabIndex = 1
        Me.rdoProduct.Text = "فقط گروه كالا"
        '
        'rdocompanyProduct
        '
        Me.rdocompanyProduct.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdocompanyProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rdocompanyProduct.Location = New System.Drawing.Point(360, 24)
        Me.rdocompanyProduct.Name = "rdocompanyProduct"
        Me.rdocompanyProduct.Size = New System.Drawing.Size(160, 24)
        Me.rdocompanyProduct.TabIndex = 2
        Me.rdocompanyProduct.Text = "شركت/شعبه - گروه كالا"
        '
        'rdoProductCompany
        '
        Me.rdoProductCompany.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoProductCompany.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rdoProductCompany.Location = New System.Drawing.Point(536, 24)
        Me.rdoProductCompany.Name = "rdoProductCompany"
        Me.rdoProductCompany.Size = New System.Drawing.Size(152, 24)
        Me.rdoProductCompany.TabIndex = 3
        Me.rdoProductCompany.TabStop = True
        Me.rdoProductCompany.Text = "گروه كالا - شركت/شعبه"
        '
        'btnExcel
        '
        Me.btnExcel.BackColor = System.Drawing.Color.White
        Me.btnExcel.Location = New System.Drawing.Point(8, 48)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(88, 32)
        Me.btnExcel.TabIndex = 10
        Me.btnExcel.Text = "Excel"
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.White
        Me.btnPrint.Location = New System.Drawing.Point(8, 8)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(88, 32)
        Me.btnPrint.TabIndex = 9
        Me.btnPrint.Text = "چاپ"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(752, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 24)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "O - به معني پيش فاكتور و قطعي"
        '
        'btnColumn
        '
        Me.btnColumn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnColumn.BackColor = System.Drawing.Color.White
        Me.btnColumn.Location = New System.Drawing.Point(1000, 8)
        Me.btnColumn.Name = "btnColumn"
        Me.btnColumn.Size = New System.Drawing.Size(96, 32)
        Me.btnColumn.TabIndex = 6
        Me.btnColumn.Text = "انتخاب ستون ها"
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.BackColor = System.Drawing.Color.White
        Me.btnRefresh.Location = New System.Drawing.Point(1102, 8)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(72, 32)
        Me.btnRefresh.TabIndex = 5
        Me.btnRefresh.Text = "بازخواني"
        '
        'PanelDetail
        '
        Me.PanelDetail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelDetail.Controls.Add(Me.grdcumulative)
        Me.PanelDetail.Location = New System.Drawing.Point(0, 168)
        Me.PanelDetail.Name = "PanelDetail"
        Me.PanelDetail.Size = New System.Drawing.Size(1192, 496)
        Me.PanelDetail.TabIndex = 2
        '
        'grdcumulative
        '
        Me.grdcumulative.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdcumulative.AlternatingColors = True
        Me.grdcumulative.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdcumulative.BackColor = System.Drawing.Color.White
        Me.grdcumulative.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.[Default]
        Me.grdcumulative.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdcumulative.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.grdcumulative.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdcumulative.GroupIndent = 36
        Me.grdcumulative.GroupMode = Janus.Windows.GridEX.GroupMode.Collapsed
        Me.grdcumulative.GroupRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.grdcumulative.GroupRowVisualStyle = Janus.Windows.GridEX.GroupRowVisualStyle.Outlook
        Me.grdcumulative.GroupTotals = Janus.Windows.GridEX.GroupTotals.[True]
        Me.grdcumulative.HideColumnsWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdcumulative.Indent = 38
        Me.grdcumulative.Location = New System.Drawing.Point(0, 0)
        Me.grdcumulative.Name = "grdcumulative"
        Me.grdcumulative.RecordNavigator = True
        Me.grdcumulative.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.grdcumulative.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdcumulative.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.grdcumulative.Size = New System.Drawing.Size(1182, 496)
        Me.grdcumulative.TabIndex = 0
        Me.grdcumulative.TableSpacing = 24
        Me.grdcumulative.TreeLineColor = System.Drawing.SystemColors.Desktop
        Me.grdcumulative.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'SqlCumulative
        '
        Me.SqlCumulative.InsertCommand = Me.SqlInsertCommand1
        Me.SqlCumulative.SelectCommand = Me.SqlSelectCommand1
        Me.SqlCumulative.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cumulative_SaleFact", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CityName", "CityName"), New System.Data.Common.DataColumnMapping("BankName", "BankName"), New System.Data.Common.DataColumnMapping("TypeName", "TypeName"), New System.Data.Common.DataColumnMapping("TypeCode", "TypeCode"), New System.Data.Common.DataColumnMapping("OAmount_Last", "OAmount_Last"), New System.Data.Common.DataColumnMapping("NetPrice_OAmount_Last", "NetPrice_OAmount_Last"), New System.Data.Common.DataColumnMapping("GrassWeight_Last", "GrassWeight_Last"), New System.Data.Common.DataColumnMapping("NetWeight_Last", "NetWeight_Last"), New System.Data.Common.DataColumnMapping("OAmount_Current", "OAmount_Current"), New System.Data.Common.DataColumnMapping("NetPrice_OAmount_Current", "NetPrice_OAmount_Current"), New System.Data.Common.DataColumnMapping("GrassWeight_Current", "GrassWeight_Current"), New System.Data.Common.DataColumnMapping("NetWeight_Current", "NetWeight_Current")})})
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "INSERT INTO cumulative_SaleFact(CityName, BankName, TypeName, TypeCode, OAmount_L" & _
            "ast, NetPrice_OAmount_Last, GrassWeight_Last, NetWeight_Last, OAmount_Current, N" & _
            "etPrice_OAmount_Current, GrassWeight_Current, NetWeight_Current) VALUES (@CityNa" & _
            "me, @BankName, @TypeName, @TypeCode, @OAmount_Last, @NetPrice_OAmount_Last, @Gra" & _
            "ssWeight_Last, @NetWeight_Last, @OAmount_Current, @NetPrice_OAmount_Current, @Gr" & _
            "assWeight_Current, @NetWeight_Current); SELECT CityName, BankName, TypeName, Type" & _
            "Code, OAmount_Last, NetPrice_OAmount_Last, GrassWeight_Last, NetWeight_Last, OAm" & _
            "ount_Current, NetPrice_OAmount_Current, GrassWeight_Current, NetWeight_Current F" & _
            "ROM cumulative_SaleFact"
        Me.SqlInsertCommand1.Connection = Me.CnCumulative
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CityName", System.Data.SqlDbType.VarChar, 100, "CityName"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@BankName", System.Data.SqlDbType.VarChar, 100, "BankName"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@TypeName", System.Data.SqlDbType.VarChar, 100, "TypeName"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@TypeCode", System.Data.SqlDbType.Int, 4, "TypeCode"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OAmount_Last", System.Data.SqlDbType.Decimal, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(3, Byte), "OAmount_Last", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@NetPrice_OAmount_Last", System.Data.SqlDbType.Decimal, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(3, Byte), "NetPrice_OAmount_Last", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@GrassWeight_Last", System.Data.SqlDbType.Decimal, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(3, Byte), "GrassWeight_Last", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@NetWeight_Last", System.Data.SqlDbType.Decimal, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(3, Byte), "NetWeight_Last", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OAmount_Current", System.Data.SqlDbType.Decimal, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(3, Byte), "OAmount_Current", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@NetPrice_OAmount_Current", System.Data.SqlDbType.Decimal, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(3, Byte), "NetPrice_OAmount_Current", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@GrassWeight_Current", System.Data.SqlDbType.Decimal, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(3, Byte), "GrassWeight_Current", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@NetWeight_Current", System.Data.SqlDbType.Decimal, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(3, Byte), "NetWeight_Current", System.Data.DataRowVersion.Current, Nothing))
        '
        'CnCumulative
        '
        Me.CnCumulative.ConnectionString = "workstation id=REPORTPC;packet size=4096;user id=reportuser;data source=""" & _
            New CProfile(AppPath & "PAP.INI", "CumulativeServerInfo").Item("SaleMIS", "192.168.1.201") & """;persist security info=True;initial catalog=SALEMIS;password=<password>"
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT CityName, BankName, TypeName, TypeCode, OAmount_Last, NetPrice_OAmount_Las" & _
            "t, GrassWeight_Last, NetWeight_Last, OAmount_Current, NetPrice_OAmount_Current, " & _
            "GrassWeight_Current, NetWeight_Current FROM cumulative_SaleFact"
        Me.SqlSelectCommand1.Connection = Me.CnCumulative
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(288, 136)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'frmcumulative
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(1184, 670)
        Me.Controls.Add(Me.PanelDetail)
        Me.Controls.Add(Me.PanelMaster)
        Me.Controls.Add(Me.Splitter1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmcumulative"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "ارائه فروش كشوري در ماه جاري"
        Me.PanelMaster.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.PanelDetail.ResumeLayout(False)
        CType(Me.grdcumulative, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
