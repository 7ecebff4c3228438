' Shows a three-level alert browser, with each level in its own DataGrid: stores that have alerts,
' then the suppliers for the chosen store, then the products for the chosen store, supplier and
' contract type. CreateDataSet must run before the form loads, because it reads the three
' DataViews for the current UserID. Load closes the form when those views are missing or the store
' view is empty. After that, picking a store or supplier, or typing in the search box, only
' changes the RowFilter of the lower views and rebuilds their grid styles. All three views stay
' loaded for the life of the form. The product rows can be printed from the filtered view, or
' queried again with parameters and saved as tab-separated Unicode text.
Option Strict Off
Option Explicit On
Imports Rpt.UI.Win.Classes
Public Class frmAlertPOSSupplier
    Inherits System.Windows.Forms.Form

    Protected DidPreviouslyConnect As Boolean = False
    ''' <summary>
    ''' Both buttons are created with the form, but they only become visible when Load places them
    ''' on the product grid through Add_BtnPrint and Add_BtnExcel.
    ''' </summary>
    Private WithEvents BtnPrint As New Button
    Private WithEvents BtnExportExcel As New Button

    'Variables
    Dim DS As New DataSet
    ''' <summary>
    ''' This adapter is bound to the shared connection when the form is constructed. ExportXLS
    ''' replaces its command text and parameters on every export, and DS holds the single
    ''' AlertDetail table it fills.
    ''' </summary>
    Dim SqlAlert As _
        New SqlClient.SqlDataAdapter("Select * from _Vw_AlertSupplier_Product ", mdlPublic.cn.Connection)
    ''' <summary>
    ''' Holds one row per store with alerts for UserID. The current row, chosen in grdAlerts, drives
    ''' the filters on the supplier and product views.
    ''' </summary>
    Public dvAlerts As DataView
    ''' <summary>
    ''' ReadAlerts loads these views in full and they are never queried again. Selection changes
    ''' narrow them through RowFilter only.
    ''' </summary>
    Private dvAlertSuppliers, dvAlertProducts, dvSales As DataView
    Private sda As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' CreateDataSet builds its connection string from a local copy of this template, so the tokens
    ''' in this field are never replaced.
    ''' </summary>
    Protected strConn As String = _
        "Server=<Server>;DataBase=Common;Pwd=<PWD>;User ID=<UserID>;Connect Timeout=<Timeout>"
    ''' <summary>
    ''' Separate connection that CreateDataSet opens when the check query on the shared connection
    ''' returns true. It is closed again as soon as the views are read.
    ''' </summary>
    Private cnA As CConnection
    ''' <summary>
    ''' Every query on this form filters on this value, so it must be set before CreateDataSet runs.
    ''' </summary>
    Public UserID As Integer = 1
    Public CompanySystemSN As Decimal = 49.021D

    Private MAXALERTFIELD As Integer = 12
    ''' <summary>
    ''' In all three grids, any column past this count gets width 0. With 20, the 21st generated
    ''' column and every column after it are hidden.
    ''' </summary>
    Private MAXALERTMASTERVISIBLEFIELD As Integer = 20

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Binds grdAlerts to dvAlerts and rebuilds its table style from the columns the grid
    ''' generates, giving known columns fixed widths, formats and header text. This must run before
    ''' BindAlertSupplierGrid, which reads grdAlerts.CurrentRowIndex.
    ''' </summary>
    Public Sub BindAlertsGrid()

        'Set UI Style
        With grdAlerts
            .BackColor = Color.GhostWhite
            .BackgroundColor = Color.Lavender
            .BorderStyle = BorderStyle.None
            .CaptionBackColor = Color.RoyalBlue
            .CaptionFont = New Font("Tahoma", 8, FontStyle.Regular)
            .CaptionForeColor = Color.Bisque
            .Font = New Font("Tahoma", 10)
            .ParentRowsBackColor = Color.Lavender
            .ParentRowsForeColor = Color.MidnightBlue
            ' Right-to-left layout matches the right-to-left script of the captions and header
            ' texts set on this form.
            .RightToLeft = RightToLeft.Yes
            .CaptionText = "هشدارها"
            ' The data source is set before the styles are built, so the table the styles map to
            ' is already bound.
            .DataSource = dvAlerts
        End With

        'Construct and set the table style
        grdAlerts.TableStyles.Clear()
        ' This style is only a source. It is added empty to the grid, the loop reads its
        ' GridColumnStyles and copies them into AlertsTableStyle, and then it is removed.
        Dim dgTableStyleGenerated As New DataGridTableStyle
        Dim AlertsTableStyle As New DataGridTableStyle

        With AlertsTableStyle
            .AlternatingBackColor = Color.LightGray
            .BackColor = Color.LightBlue
            .ForeColor = Color.MidnightBlue
            .GridLineColor = Color.RoyalBlue
            .HeaderBackColor = Color.MidnightBlue
            .HeaderFont = New Font("Tahoma", 8, FontStyle.Regular)
            .HeaderForeColor = Color.Lavender
            .SelectionBackColor = Color.GhostWhite
            .SelectionForeColor = Color.MidnightBlue
            ' The custom style applies only to the bound table whose name matches this mapping
            ' name.
            .MappingName = dvAlerts.Table.TableName
            .PreferredColumnWidth = 200
            .PreferredRowHeight = 15
        End With

        ' Layout is suspended while the styles are swapped, and ResumeLayout lays the grid out
        ' again once at the end.
        grdAlerts.SuspendLayout()
        grdAlerts.TableStyles.Clear()
        grdAlerts.TableStyles.Add(dgTableStyleGenerated)
        Dim columnCounter As Integer = 1

        For Each dcStyle As DataGridColumnStyle In dgTableStyleGenerated.GridColumnStyles
            'Construct the textbox grid column style
            Dim DgtxtBoxCol As New DataGridTextBoxColumn_Color()
            Dim dgv As New Windows.Forms.DataGridTextBoxColumn

            DgtxtBoxCol.HeaderText = dcStyle.HeaderText
            DgtxtBoxCol.MappingName = dcStyle.MappingName
            ' With the text box disabled and the column read-only, cells cannot be edited in
            ' place.
            DgtxtBoxCol.TextBox.Enabled = False

            'Set the width and formatting
            If columnCounter > MAXALERTMASTERVISIBLEFIELD Then
                ' A hidden column is still added to the style; it just has no width.
                DgtxtBoxCol.Width = 0
            Else
                DgtxtBoxCol.ReadOnly = True
                DgtxtBoxCol.NullText = ""
                If DgtxtBoxCol.MappingName = "عنوان هشدار" Then
                    DgtxtBoxCol.Width = 310
                ElseIf DgtxtBoxCol.MappingName.Trim = "DetailCount" Then
                    DgtxtBoxCol.HeaderText = "تعداد كالاها"
                    DgtxtBoxCol.Width = 80
                    ' The format "#,#" groups thousands and prints nothing for zero. A count of
                    ' 1234 shows as 1,234, and a count of 0 shows as an empty cell.
                    DgtxtBoxCol.Format = "#,#"
                ElseIf DgtxtBoxCol.MappingName.Trim = "TimeDate" Then
                    DgtxtBoxCol.HeaderText = "تاريخ و زمان ايجاد هشدار"
                    DgtxtBoxCol.Width = 120
                    DgtxtBoxCol.Alignment = HorizontalAlignment.Center
                ElseIf DgtxtBoxCol.MappingName.Trim = "sName" Then

                    ' dgv takes the mapping name from the generated style so it binds to the same
                    ' column. The header line below then replaces the copied header text.
                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "نام فروشگاه"
                    dgv.Width = 250
                    dgv.Format = "#,#"
                    dgv.ReadOnly = True
                    dgv.NullText = ""


                ElseIf DgtxtBoxCol.MappingName.Trim = "AlertDate" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "تاريخ هشدار"
                    dgv.Width = 150
                    dgv.Format = "#,#"
                    dgv.ReadOnly = True
                    dgv.NullText = ""


                ElseIf DgtxtBoxCol.MappingName.Trim = "CountAlert" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "تعداد كالاها"
                    dgv.Width = 120
                    dgv.Format = "#,#"


                ElseIf DgtxtBoxCol.MappingName.Trim = "SumMojoodiGhati" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "سرجمع موجودي قطعي"
                    dgv.Width = 120
                    dgv.Format = "#,#"


                ElseIf DgtxtBoxCol.MappingName.Trim = "SumMojoodiAmani" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "سرجمع موجودي اماني"
                    dgv.Width = 120
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "SumBuyPriceMojoodiGhati" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "سرجمع ريال قطعي"
                    dgv.Width = 120
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "SumBuyPriceMojoodiAmani" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "سرجمع ريال اماني"
                    dgv.Width = 120
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "Color" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    ' Width 0 keeps the Color column in the style but hides it from view.
                    dgv.Width = 0
                    dgv.Format = "#,#"


                ElseIf DgtxtBoxCol.MappingName.Trim = "Userid" Then
                    dgv.Width = 0
                Else
                    ' Columns not named above keep the colored style at a default width of 110.
                    DgtxtBoxCol.Width = 110

                End If

                ' The counter advances only while it is within the limit. Once a column passes
                ' MAXALERTMASTERVISIBLEFIELD, every later column also gets width 0.
                columnCounter = columnCounter + 1

            End If

            ' These names must match the ElseIf branches above that configure dgv. A name
            ' configured there but missing here would be styled and then dropped in favor of
            ' DgtxtBoxCol.
            If DgtxtBoxCol.MappingName.Trim = "sName" _
            Or DgtxtBoxCol.MappingName.Trim = "AlertDate" _
            Or DgtxtBoxCol.MappingName.Trim = "SumMojoodiGhati" _
            Or DgtxtBoxCol.MappingName.Trim = "SumBuyPriceMojoodiGhati" _
            Or DgtxtBoxCol.MappingName.Trim = "SumMojoodiAmani" _
            Or DgtxtBoxCol.MappingName.Trim = "SumBuyPriceMojoodiAmani" _
            Or DgtxtBoxCol.MappingName.Trim = "Userid" _
            Or DgtxtBoxCol.MappingName.Trim = "Color" _
            Or DgtxtBoxCol.MappingName.Trim = "CountAlert" _
            Then
                AlertsTableStyle.GridColumnStyles.Add(dgv)
            Else
                AlertsTableStyle.GridColumnStyles.Add(DgtxtBoxCol)
            End If

        Next

        AlertsTableStyle.SelectionBackColor = Color.WhiteSmoke
        ' The generated style is removed before the custom one is added, so only the custom style
        ' is left in the grid.
        grdAlerts.TableStyles.Remove(dgTableStyleGenerated)
        grdAlerts.TableStyles.Add(AlertsTableStyle)
        grdAlerts.ResumeLayout(True)

    End Sub

    ''' <summary>
    ''' Filters dvAlertSuppliers to the store selected in grdAlerts and appends Str, which the
    ''' search handlers pass as one or more " and peymankar Like ..." clauses. It then rebuilds
    ''' grdSupplier's style. When no store row is current (CurrentRowIndex -1), the filter is left
    ''' as it was and only the styling runs.
    ''' </summary>
    Public Sub BindAlertSupplierGrid(Optional ByVal Str As String = "")

        Dim strFilter As String = ""
        If Me.grdAlerts.CurrentRowIndex >= 0 Then
            ' Single quotes are doubled so the store name stays inside the RowFilter literal; a
            ' name A'B becomes 'A''B'.
            strFilter = Me.dvAlerts(Me.grdAlerts.CurrentRowIndex)("SName").ToString().Replace("'", "''")
            Str = "SName = '" & strFilter & "' " & Str
            ' When this exact filter is already in place the method returns early. That skips
            ' rebuilding the style on repeated cell changes within the same store and search.
            If dvAlertSuppliers.RowFilter = Str Then Exit Sub
            dvAlertSuppliers.RowFilter = Str
        End If

        'Set UI Style
        With grdSupplier
            .AlternatingBackColor = Color.LightBlue
            .BackColor = Color.WhiteSmoke
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.None
            .CaptionBackColor = Color.RoyalBlue
            .CaptionFont = New Font("Tahoma", 8, FontStyle.Regular)
            .CaptionForeColor = Color.Bisque
            .Font = New Font("Tahoma", 10)
            .ParentRowsBackColor = Color.Lavender
            .ParentRowsForeColor = Color.MidnightBlue
            .RightToLeft = RightToLeft.Yes
            .CaptionText = ""
            .DataSource = dvAlertSuppliers
        End With

        'Construct and set the table style
        grdSupplier.TableStyles.Clear()
        Dim dgTableStyleGenerated As New DataGridTableStyle
        Dim AlertsTableStyle As New DataGridTableStyle

        With AlertsTableStyle
            .AlternatingBackColor = Color.LightGray
            .BackColor = Color.White
            .ForeColor = Color.Black
            .GridLineColor = Color.RoyalBlue
            .HeaderBackColor = Color.MidnightBlue
            .HeaderFont = New Font("Tahoma", 8, FontStyle.Regular)
            .HeaderForeColor = Color.Lavender
            .SelectionBackColor = Color.GhostWhite
            .SelectionForeColor = Color.MidnightBlue
            .MappingName = dvAlerts.Table.TableName
            .PreferredColumnWidth = 200
            .PreferredRowHeight = 15
        End With

        grdSupplier.SuspendLayout()
        grdSupplier.TableStyles.Clear()
        grdSupplier.TableStyles.Add(dgTableStyleGenerated)
        Dim columnCounter As Integer = 1

        For Each dcStyle As DataGridColumnStyle In dgTableStyleGenerated.GridColumnStyles
            'Construct the textbox grid column style
            Dim DgtxtBoxCol As New DataGridTextBoxColumn_Color()
            Dim dgv As New Windows.Forms.DataGridTextBoxColumn
            DgtxtBoxCol.HeaderText = dcStyle.HeaderText
            DgtxtBoxCol.MappingName = dcStyle.MappingName
            DgtxtBoxCol.TextBox.Enabled = False

            'Set the width and formatting
            If columnCounter > MAXALERTMASTERVISIBLEFIELD Then
                DgtxtBoxCol.Width = 0
            Else
                DgtxtBoxCol.ReadOnly = True
                DgtxtBoxCol.NullText = ""

                ' Every visible row belongs to the store selected in grdAlerts, so the store id
                ' and name columns are hidden here.
                If DgtxtBoxCol.MappingName.Trim = "Storeid" Then
                    DgtxtBoxCol.Width = 0  ' Hide Column
                ElseIf DgtxtBoxCol.MappingName.Trim = "sName" Then
                    DgtxtBoxCol.Width = 0  ' Hide Column
                ElseIf DgtxtBoxCol.MappingName.Trim = "peymankar" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "نام تامين كننده"
                    dgv.Width = 250
                    dgv.ReadOnly = True
                    dgv.NullText = ""

                ElseIf DgtxtBoxCol.MappingName.Trim = "Noegharardad" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "نوع قرارداد"
                    dgv.Width = 150
                    dgv.ReadOnly = True
                    dgv.NullText = ""

                ElseIf DgtxtBoxCol.MappingName.Trim = "SumMojoodi" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "سرجمع موجودي"
                    dgv.Width = 150
                    dgv.ReadOnly = True
                    dgv.NullText = ""
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "SumBuyPriceMojoodi" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "سرجمع ريال موجودي"
                    dgv.Width = 150
                    dgv.ReadOnly = True
                    dgv.NullText = ""
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "CountProduct" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "تعداد كالاها"
                    dgv.Width = 120
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "Userid" Then
                    dgv.Width = 0
                Else
                    DgtxtBoxCol.Width = 110
                End If

                columnCounter = columnCounter + 1

            End If

            ' Unlike grdAlerts, any column not listed here is left out of grdSupplier entirely
            ' instead of falling back to DgtxtBoxCol.
            If DgtxtBoxCol.MappingName.Trim = "sName" _
            Or DgtxtBoxCol.MappingName.Trim = "Storeid" _
            Or DgtxtBoxCol.MappingName.Trim = "peymankar" _
            Or DgtxtBoxCol.MappingName.Trim = "SumBuyPriceMojoodi" _
            Or DgtxtBoxCol.MappingName.Trim = "SumMojoodi" _
            Or DgtxtBoxCol.MappingName.Trim = "Userid" _
            Or DgtxtBoxCol.MappingName.Trim = "CountProduct" _
            Or DgtxtBoxCol.MappingName.Trim = "Noegharardad" Then

                AlertsTableStyle.GridColumnStyles.Add(dgv)
            End If

        Next

        AlertsTableStyle.SelectionBackColor = Color.WhiteSmoke
        grdSupplier.TableStyles.Remove(dgTableStyleGenerated)
        grdSupplier.TableStyles.Add(AlertsTableStyle)
        grdSupplier.ResumeLayout(True)

    End Sub

    ''' <summary>
    ''' Filters dvAlertProducts to the selected store, supplier and contract type, then rebuilds
    ''' grdAlertDetails' style. It reads the current rows of both upper grids, so
    ''' BindAlertSupplierGrid must run first whenever the store changes.
    ''' </summary>
    Public Sub BindAlertDetailsGrid()

        Dim strFilter As String = "", strPeymankar As String = "", strNoeghararad As String = ""
        ' Mono keeps row 0 current in an empty grid, so an empty supplier list is checked as well.
        If Me.grdAlerts.CurrentRowIndex >= 0 And Me.grdSupplier.CurrentRowIndex >= 0 And Me.dvAlertSuppliers.Count > 0 Then
            ' Quotes in each of the three values are doubled for the RowFilter literals, as in
            ' BindAlertSupplierGrid.
            strFilter = Me.dvAlerts(Me.grdAlerts.CurrentRowIndex)("sName").ToString().Replace("'", "''")
            strPeymankar = Me.dvAlertSuppliers(Me.grdSupplier.CurrentRowIndex)("Peymankar").ToString().Replace("'", "''")
            strNoeghararad = Me.dvAlertSuppliers(Me.grdSupplier.CurrentRowIndex)("Noegharardad").ToString().Replace("'", "''")

            If Me.dvAlertProducts.RowFilter = "sName = '" & strFilter & _
                "' And peymankar = '" & strPeymankar & "' And peymankar = '" & strPeymankar & "' And Noegharardad = '" & strNoeghararad & "' " Then Exit Sub
            Me.dvAlertProducts.RowFilter = "sName = '" & strFilter & _
                "' And peymankar = '" & strPeymankar & "' And Noegharardad = '" & strNoeghararad & "' "

        Else
            ' This condition is never true, so the grid shows no rows but keeps its columns while
            ' no store or supplier row is selected.
            Me.dvAlertProducts.RowFilter = " 1=2 "

        End If

        'Set UI Style
        With grdAlertDetails
            .BackColor = Color.GhostWhite
            .BackgroundColor = Color.Lavender
            .BorderStyle = BorderStyle.None
            .CaptionBackColor = Color.RoyalBlue
            .CaptionFont = New Font("Tahoma", 8, FontStyle.Regular)
            .CaptionForeColor = Color.Bisque
            .Font = New Font("Tahoma", 10)
            .ParentRowsBackColor = Color.Lavender
            .ParentRowsForeColor = Color.MidnightBlue
            .RightToLeft = RightToLeft.Yes
            .CaptionText = ""
            .DataSource = dvAlertProducts
        End With

        'Construct and set the table style
        grdAlertDetails.TableStyles.Clear()
        Dim dgTableStyleGenerated As New DataGridTableStyle
        Dim AlertsTableStyle As New DataGridTableStyle

        With AlertsTableStyle
            .AlternatingBackColor = Color.LightBlue
            .BackColor = Color.White
            .ForeColor = Color.Black
            .GridLineColor = Color.RoyalBlue
            .HeaderBackColor = Color.MidnightBlue
            .HeaderFont = New Font("Tahoma", 8, FontStyle.Regular)
            .HeaderForeColor = Color.Lavender
            .SelectionBackColor = Color.GhostWhite
            .SelectionForeColor = Color.MidnightBlue
            .MappingName = dvAlerts.Table.TableName
            .PreferredColumnWidth = 200
            .PreferredRowHeight = 15
        End With

        grdAlertDetails.SuspendLayout()
        grdAlertDetails.TableStyles.Clear()
        grdAlertDetails.TableStyles.Add(dgTableStyleGenerated)
        Dim columnCounter As Integer = 1

        For Each dcStyle As DataGridColumnStyle In dgTableStyleGenerated.GridColumnStyles
            'Construct the textbox grid column style
            Dim DgtxtBoxCol As New DataGridTextBoxColumn_Color()
            Dim dgv As New Windows.Forms.DataGridTextBoxColumn
            DgtxtBoxCol.HeaderText = dcStyle.HeaderText
            DgtxtBoxCol.MappingName = dcStyle.MappingName
            DgtxtBoxCol.TextBox.Enabled = False

            'Set the width and formatting
            If columnCounter > MAXALERTMASTERVISIBLEFIELD Then
                DgtxtBoxCol.Width = 0
            Else
                DgtxtBoxCol.ReadOnly = True
                DgtxtBoxCol.NullText = ""

                If DgtxtBoxCol.MappingName.Trim = "Storeid" Then
                    ' The selection in the upper grids fixes store and name, and the query fixes
                    ' Userid, so these columns are hidden.
                    DgtxtBoxCol.Width = 0  ' Hide Column
                ElseIf DgtxtBoxCol.MappingName.Trim = "sName" Then
                    DgtxtBoxCol.Width = 0  ' Hide Column
                ElseIf DgtxtBoxCol.MappingName.Trim = "Userid" Then
                    DgtxtBoxCol.Width = 0  ' Hide Column

                ElseIf DgtxtBoxCol.MappingName.Trim = "peymankar" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "نام تامين كننده"
                    ' Supplier and contract type are mapped but given width 0, since the filter
                    ' fixes both to the selected supplier row.
                    dgv.Width = 0
                    dgv.ReadOnly = True
                    dgv.NullText = ""

                ElseIf DgtxtBoxCol.MappingName.Trim = "Noegharardad" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = ""
                    dgv.Width = 0

                ElseIf DgtxtBoxCol.MappingName.Trim = "GorooheKala" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "گروه كالا"
                    dgv.Width = 220

                ElseIf DgtxtBoxCol.MappingName.Trim = "KalaSn" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.Width = 0
                    dgv.ReadOnly = True
                    dgv.NullText = ""

                ElseIf DgtxtBoxCol.MappingName.Trim = "KalaCode" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "باركد كالا"
                    dgv.Width = 120

                ElseIf DgtxtBoxCol.MappingName.Trim = "KalaName" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "نام كالا"
                    dgv.Width = 220

                ElseIf DgtxtBoxCol.MappingName.Trim = "Mojoodi" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "موجودي فعلي"
                    dgv.Width = 120
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "Matloob" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "موجودي مطلوب"
                    dgv.Width = 0
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "I10" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "بهاي واحد"
                    dgv.Width = 120
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "I20" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "فروش 20 روز اخير"
                    dgv.Width = 0
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "I30" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "فروش 30 روز اخير"
                    dgv.Width = 120
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "di" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "فروش ماه جاري"
                    dgv.Width = 120
                    dgv.Format = "#,#"

                ElseIf DgtxtBoxCol.MappingName.Trim = "BuyPriceMojoodi" Then

                    dgv.HeaderText = dcStyle.HeaderText
                    dgv.MappingName = dcStyle.MappingName
                    dgv.TextBox.Enabled = False

                    dgv.HeaderText = "بهاي تمام شده"
                    dgv.Width = 120
                    dgv.Format = "#,#"

                Else
                    DgtxtBoxCol.Width = 110

                End If

                columnCounter = columnCounter + 1

            End If

            ' Only columns listed here reach grdAlertDetails. Their widths, headers and formats
            ' come from the dgv branches above.
            If DgtxtBoxCol.MappingName.Trim = "sName" _
                Or DgtxtBoxCol.MappingName.Trim = "Storeid" _
                Or DgtxtBoxCol.MappingName.Trim = "peymankar" _
                Or DgtxtBoxCol.MappingName.Trim = "GorooheKala" _
                Or DgtxtBoxCol.MappingName.Trim = "KalaSn" _
                Or DgtxtBoxCol.MappingName.Trim = "KalaCode" _
                Or DgtxtBoxCol.MappingName.Trim = "KalaName" _
                Or DgtxtBoxCol.MappingName.Trim = "I10" _
                Or DgtxtBoxCol.MappingName.Trim = "I20" _
                Or DgtxtBoxCol.MappingName.Trim = "I30" _
                Or DgtxtBoxCol.MappingName.Trim = "di" _
                Or DgtxtBoxCol.MappingName.Trim = "BuyPriceMojoodi" _
                Or DgtxtBoxCol.MappingName.Trim = "Noegharardad" _
                Or DgtxtBoxCol.MappingName.Trim = "Userid" _
                Or DgtxtBoxCol.MappingName.Trim = "Mojoodi" _
                Or DgtxtBoxCol.MappingName.Trim = "Matloob" Then

                AlertsTableStyle.GridColumnStyles.Add(dgv)
            End If

        Next

        AlertsTableStyle.SelectionBackColor = Color.WhiteSmoke
        grdAlertDetails.TableStyles.Remove(dgTableStyleGenerated)
        grdAlertDetails.TableStyles.Add(AlertsTableStyle)
        grdAlertDetails.ResumeLayout(True)

    End Sub

    ''' <summary>
    ''' Reads the three views through the given connection, all restricted to UserID. Only the store
    ''' view is ordered, by sName, which is the order grdAlerts shows. UserID is an Integer, so its
    ''' text joins the SQL as a bare number.
    ''' </summary>
    Private Sub ReadAlerts(ByRef Conn As CConnection)

        Me.dvAlerts = Conn.NewDataView( _
        "SELECT * FROM _Vw_AlertSupplier_Store " & _
        " WHERE UserID = " & UserID.ToString() & " order by sName" _
        )

        Me.dvAlertSuppliers = Conn.NewDataView( _
        "SELECT * FROM _Vw_AlertSupplier_Supplier " & _
        " WHERE UserID = " & UserID.ToString() _
        )

        Me.dvAlertProducts = Conn.NewDataView( _
        "SELECT * FROM _Vw_AlertSupplier_Product " & _
        " WHERE UserID = " & UserID.ToString() _
        )

    End Sub

    ''' <summary>
    ''' Builds a connection string from the ServerInfo section of PAP.INI under AppPath, then reads
    ''' the alert views through either that connection or the shared mdlPublic.cn. Any exception is
    ''' shown in a message box and leaves the views unset, which makes Load close the form.
    ''' </summary>
    Public Sub CreateDataSet()

        Dim strConn As String = "Server=<Server>;DataBase=Common;Pwd=<PWD>;User ID=<UserID>;Connect Timeout=<Timeout>"
        Dim oProfile As CProfile = New CProfile(AppPath & "PAP.INI", "ServerInfo")

        ' Missing keys come back as empty text, except Timeout, which defaults to 60.
        Dim strServer As String = oProfile("Server", "")
        Dim strUser As String = oProfile("UserID", "")
        Dim strEncodedPassword As String = oProfile("Password", "")
        ' The stored password goes through tpDecodeStr_ before it is put into the connection
        ' string.
        Dim strPassword As String = tpDecodeStr_(strEncodedPassword)
        Dim strTimeOut As String = oProfile("Timeout", "60")

        ' Each angle-bracket token in the template is replaced by its profile value; with Timeout
        ' absent from the file, the string ends in Connect Timeout=60.
        strConn = strConn.Replace("<Server>", strServer)
        strConn = strConn.Replace("<PWD>", strPassword)
        strConn = strConn.Replace("<UserID>", strUser)
        strConn = strConn.Replace("<Timeout>", strTimeOut)


        Try
            ' The scalar result picks the connection that reads the views: true opens cnA on the
            ' Common database, false reads through mdlPublic.cn directly. A failure in the query
            ' or the conversion lands in the Catch.
            Dim flg As Boolean = CBool(mdlPublic.cn.ExecuteScaler("Select cast(1 as bit)"))
            If flg = True Then
                cnA = New CConnection(strConn)
                ' If cnA cannot be opened, the method returns with no views read, so Load closes
                ' the form.
                If Not cnA.OpenConnection() Then Exit Sub
                cnA.OpenConnection()
                ReadAlerts(cnA)
                ' cnA is closed as soon as the views are read; nothing later on the form uses it.
                cnA.CloseConnection()
            Else
                ReadAlerts(mdlPublic.cn)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try

    End Sub

    Private Sub frmAlertPOSSupplier_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no views (reading the alerts failed and the error was shown) the form closes too.
        If dvAlerts Is Nothing Then
            Me.Close()
            Exit Sub
        End If
        ' grdAlerts is bound before the count check. The form then closes when the user has no
        ' alert stores, so an empty form is never shown.
        BindAlertsGrid()
        If dvAlerts.Count = 0 Then
            Me.Close()
            Exit Sub
        End If
        ' The supplier grid is bound before the detail grid because the detail filter reads
        ' grdSupplier's current row.
        BindAlertSupplierGrid()
        BindAlertDetailsGrid()
        ' The buttons are added once, here, as child controls of the product grid.
        Add_BtnPrint()
        Add_BtnExcel()


    End Sub


    ''' <summary>
    ''' Moving to another store refilters both lower grids. When the search box holds more than one
    ''' character, the supplier filter is rebuilt with the search clauses so the search survives a
    ''' store change. The detail grid is then bound again so it follows whichever supplier row that
    ''' filter leaves current.
    ''' </summary>
    Private Sub grdAlerts_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAlerts.CurrentCellChanged

        Me.BindAlertSupplierGrid()
        Me.BindAlertDetailsGrid()
        If Len(Trim(Me.TxtSearch.Text)) > 1 Then
            Dim Str As String = ""
            Dim words() As String
            Dim i As Integer

            ' Split with no delimiter breaks the text on spaces. Repeated spaces give empty
            ' entries, which the loop skips.
            words = Split(Me.TxtSearch.Text)

            For i = LBound(words) To UBound(words)
                If words(i) <> "" Then
                    ' Each word becomes its own Like clause, so every word must appear in the
                    ' supplier name, in any order. Quotes are doubled, and [, ], * and % are
                    ' wrapped in brackets so they match literally; the word 50% becomes Like
                    ' '%50[%]%'.
                    Str = Str & " and peymankar  Like '%" & System.Text.RegularExpressions.Regex.Replace(words(i).Replace("'", "''"), "[\[\]*%]", "[$0]") & "%'"
                End If
            Next
            Me.BindAlertSupplierGrid(Str)
        Else
            Me.BindAlertSupplierGrid()
            Me.BindAlertDetailsGrid()
        End If
        Me.BindAlertDetailsGrid()

    End Sub

    ''' <summary>
    ''' A new supplier row changes only the product filter; the store and supplier filters stay as
    ''' they are.
    ''' </summary>
    Private Sub grdSupplier_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSupplier.CurrentCellChanged

        Me.BindAlertDetailsGrid()

    End Sub


    ''' <summary>
    ''' Places the Excel button at the top of grdAlertDetails, 100 pixels in, beside the print
    ''' button at 2. As a child of the grid it moves with the grid.
    ''' </summary>
    Private Sub Add_BtnExcel()

        With Me.BtnExportExcel
            .Top = 0
            .Left = 100
            .Width = 70
            .Height = 18
            .Text = "Excel"
            .Font = New System.Drawing.Font("Arial", 8.5!)
            .Cursor = System.Windows.Forms.Cursors.Hand
            .FlatStyle = System.Windows.Forms.FlatStyle.Flat
            .BackColor = System.Drawing.Color.WhiteSmoke
        End With

        Me.grdAlertDetails.Controls.Add(Me.BtnExportExcel)
        BtnExportExcel.Visible = True
        BtnExportExcel.BringToFront()

    End Sub

    ''' <summary>
    ''' The success message appears only when ExportXLS returns True. A cancelled dialog shows
    ''' nothing, and an error shows only ExportXLS's own message.
    ''' </summary>
    Private Sub BtnExportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnExportExcel.Click


        If ExportXLS() = True Then
            MsgBox("عمليات با موفقيت به اتمام رسيد", _
             MsgBoxStyle.Information + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight, "هشدار")
        End If
    End Sub


    ''' <summary>
    ''' Queries the product rows again for the selected store, supplier and contract type, using
    ''' parameters instead of dvAlertProducts, and writes them to a user-chosen file as Unicode text
    ''' with tabs between columns. Returns True only after the file is written and closed; a
    ''' cancelled dialog or any exception returns False.
    ''' </summary>
    Private Function ExportXLS() As Boolean
        Dim flag As Boolean = False
        Try
            Dim objXL As System.IO.StreamWriter
            Dim objSDF As New SaveFileDialog
            Dim I As Integer
            Dim oCol As DataColumn
            Dim strFilter As String = "", strPeymankar As String = "", strNoegharardad As String = ""

            ' The three values are read only when a store row is current. Otherwise all three stay
            ' empty, and the query then matches only rows whose store, supplier and contract type
            ' equal the empty string.
            If Me.grdAlerts.CurrentRowIndex >= 0 Then
                strFilter = Me.dvAlerts(Me.grdAlerts.CurrentRowIndex)("sName").ToString()
                strPeymankar = Me.dvAlertSuppliers(Me.grdSupplier.CurrentRowIndex)("Peymankar").ToString()
                strNoegharardad = Me.dvAlertSuppliers(Me.grdSupplier.CurrentRowIndex)("Noegharardad").ToString()
            End If
            ' Store, supplier and contract type narrow the rows as the product grid does.
            SqlAlert.SelectCommand.CommandText = "Select sName, Peymankar , KalaCode , KalaName , Mojoodi , BuyPriceMojoodi , Matloob , I10, I20, I30 , Di " _
         & " from  _Vw_AlertSupplier_Product Where Userid = @UserID And sName = @sName And peymankar = @Peymankar And Noegharardad = @Noegharardad "
            ' SqlAlert is a form field that keeps the previous export's parameters, so they are
            ' cleared first; otherwise the command would carry the same names twice.
            SqlAlert.SelectCommand.Parameters.Clear()
            SqlAlert.SelectCommand.Parameters.AddWithValue("@UserID", UserID)
            SqlAlert.SelectCommand.Parameters.AddWithValue("@sName", strFilter)
            SqlAlert.SelectCommand.Parameters.AddWithValue("@Peymankar", strPeymankar)
            SqlAlert.SelectCommand.Parameters.AddWithValue("@Noegharardad", strNoegharardad)

            ' The AlertDetail table persists in DS between exports, so its rows are cleared before
            ' Fill; without this, each export would add to the last one.
            If DS.Tables.Contains("AlertDetail") Then DS.Tables("AlertDetail").Clear()
            SqlAlert.Fill(DS, "AlertDetail")


            objSDF.Filter = "xls files (*.xls)|*.xls"
            objSDF.ShowDialog()
            ' A cancelled dialog leaves FileName empty, so nothing is written and False is
            ' returned.
            If objSDF.FileName.Trim = "" Then Exit Function

            ' Passing False overwrites any existing file. Unicode encoding writes UTF-16 with a
            ' byte-order mark, which keeps non-Latin captions and values readable.
            objXL = New System.IO.StreamWriter(objSDF.FileName.Trim, False, System.Text.Encoding.Unicode)


            For I = 0 To DS.Tables("AlertDetail").Columns.Count - 1
                oCol = DS.Tables("AlertDetail").Columns(I)

                ' A header is written for every column but one whose PrintWidth extended property
                ' is 0 or less. Data rows below write every column, so a filled table, which has
                ' no PrintWidth, gets a header above each.
                If DS.Tables("AlertDetail").Columns(oCol.ColumnName).ExtendedProperties("PrintWidth") Is Nothing OrElse DS.Tables("AlertDetail").Columns(oCol.ColumnName).ExtendedProperties("PrintWidth") > 0 Then
                    ' Each header is preceded by U+202B, the right-to-left embedding mark, and
                    ' followed by a tab.
                    objXL.Write(ChrW(&H202B) & DS.Tables("AlertDetail").Columns(I).Caption & vbTab)
                End If
            Next
            objXL.WriteLine()

            ' DS holds only the AlertDetail table, so Tables(0) and Tables("AlertDetail") are the
            ' same table here. Each row is written as its values followed by tabs, so every line
            ' ends in a tab before the break.
            For I = 0 To DS.Tables(0).DefaultView.Count - 1
                For Each MyColumn As DataColumn In DS.Tables(0).Columns
                    objXL.Write(DS.Tables("AlertDetail").DefaultView(I).Item(MyColumn.ColumnName).ToString & vbTab)
                Next
                objXL.WriteLine()
            Next
            objXL.Close()
            flag = True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return flag

    End Function

    ''' <summary>
    ''' Places the print button in the top corner of grdAlertDetails, 2 pixels in from the left.
    ''' </summary>
    Private Sub Add_BtnPrint()

        With Me.BtnPrint
            .Top = 0
            .Left = 2
            .Width = 70
            .Height = 18
            .Text = "چاپ"
            .Font = New System.Drawing.Font("Arial", 8.5!)
            .Cursor = System.Windows.Forms.Cursors.Hand
            .FlatStyle = System.Windows.Forms.FlatStyle.Flat
            .BackColor = System.Drawing.Color.WhiteSmoke
        End With

        Me.grdAlertDetails.Controls.Add(Me.BtnPrint)
        BtnPrint.Visible = True
        BtnPrint.BringToFront()

    End Sub
    Private Sub BtnPrint_Click(ByVal sender As Object, _
    ByVal e As EventArgs) Handles BtnPrint.Click

        GoToPrint()

    End Sub

    ''' <summary>
    ''' Prints what the product grid shows. The whole product table is merged into a new DataSet and
    ''' the current RowFilter is reapplied to the copy's default view, so PrintHandler gets the copy
    ''' and never touches dvAlertProducts.
    ''' </summary>
    Private Sub GoToPrint()

        Dim printDs As New DataSet
        printDs.Merge(dvAlertProducts.Table)
        printDs.Tables(0).DefaultView.RowFilter = dvAlertProducts.RowFilter


        Dim objPrint As New PrintHandler(printDs, grdAlertDetails, 0, "موجودي فروشگاه", "Tahoma", "Traffic", False)
        objPrint.PageSetupDialog(True)
        objPrint.PrintPreview()
        ' The copy is released once the preview returns.
        printDs.Dispose()
        printDs = Nothing

    End Sub


    ''' <summary>
    ''' Typing reapplies the search. Text with more than one non-blank character builds Like clauses
    ''' as in grdAlerts_CurrentCellChanged, and an empty or blank box restores the store-only
    ''' filter. A single character changes nothing, so the earlier filter stays in effect until a
    ''' second character is typed or the box is cleared.
    ''' </summary>
    Private Sub TxtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.TextChanged
        If Len(Trim(Me.TxtSearch.Text)) > 1 Then
            Dim Str As String = ""
            Dim words() As String
            Dim i As Integer

            words = Split(Me.TxtSearch.Text)

            For i = LBound(words) To UBound(words)
                If words(i) <> "" Then
                    Str = Str & " and peymankar  Like '%" & System.Text.RegularExpressions.Regex.Replace(words(i).Replace("'", "''"), "[\[\]*%]", "[$0]") & "%'"
                End If
            Next
            Me.BindAlertSupplierGrid(Str)
            Me.BindAlertDetailsGrid()
        ElseIf Len(Trim(Me.TxtSearch.Text)) = 0 Then
            Me.BindAlertSupplierGrid()
            Me.BindAlertDetailsGrid()
        End If

    End Sub

    Private Sub TxtSearch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.GotFocus
        ' Selecting the whole text on focus lets the first keystroke of a new search replace the
        ' old one.
        TxtSearch.Select(0, Len(TxtSearch.Text))
    End Sub

End Class
