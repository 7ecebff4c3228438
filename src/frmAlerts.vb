' Shows the current user's alerts in a master grid and the detail rows of the selected alert in a
' second grid, and prints those details. CreateDataSet must run before the form loads. It picks a
' connection, either one built from the AlertServerInfo section of PAP.INI or the shared CnAlerts,
' and ReadAlerts then fills dvAlerts and dvAlertDetails for UserID. On load the master grid is
' styled, and the details grid is filtered to the selected alert, taking its column headers and
' widths from that alert's row. Ctrl+P in the form or in either grid, or the button placed on the
' details grid, sends the filtered details to PrintHandler.
Imports System.Data.SqlClient
Public Class frmAlerts

    Protected DidPreviouslyConnect As Boolean = False
    ''' <summary>
    ''' Filled by ReadAlerts and read by every grid routine, so it must be set before the form's
    ''' Load runs, or the form closes itself.
    ''' </summary>
    Public dvAlerts As DataView
    ''' <summary>
    ''' Holds the detail rows of all of the user's alerts; RowFilter narrows it to the alert
    ''' selected in grdAlerts.
    ''' </summary>
    Private dvAlertDetails As DataView
    Private dvSales As DataView
    Private sda As SqlDataAdapter
    ''' <summary>
    ''' Connection string template whose angle-bracket tokens are meant to be replaced by values
    ''' read from the INI file, as CreateDataSet does with its own copy.
    ''' </summary>
    Protected strConn As String = "Server=<Server>;DataBase=Common;Pwd=<PWD>;User ID=<UserID>;Connect Timeout=<Timeout>"
    Private cnA As CConnection
    ''' <summary>
    ''' Every alert query in ReadAlerts filters on this value, so it must be set before
    ''' CreateDataSet is called.
    ''' </summary>
    Public UserID As Integer = 1
    Public CompanySystemSN As Decimal = 49.021D

    ''' <summary>
    ''' Created here and added by Add_BtnPrint onto the details grid rather than onto the form.
    ''' </summary>
    Private WithEvents BtnPrint As System.Windows.Forms.Button = New System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Dim objAssemblyInfo As New AssemblyInfo
        ' The window caption comes from the assembly's title.
        Me.Text = objAssemblyInfo.Title

    End Sub

#Region " Menus "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim f As New frmAbout
        f.ShowDialog(Me)
        f.Dispose()

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Close()
    End Sub

#End Region
#Region " Constants "

    ''' <summary>
    ''' Number of numbered column triplets (Field, Caption, Width) that each alert row describes for
    ''' its details grid.
    ''' </summary>
    Private MAXALERTFIELD As Integer = 10
    ''' <summary>
    ''' Only this many leading columns of the alerts grid get a width; the rest are set to zero
    ''' width.
    ''' </summary>
    Private MAXALERTMASTERVISIBLEFIELD As Integer = 4
#End Region
    Private Sub frmAlerts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no views (reading the alerts failed and the error was shown) the form closes too.
        If Me.dvAlerts Is Nothing Then
            Me.Close()
            Exit Sub
        End If

        ' Styling runs only after the views are known to exist, because both grid routines read
        ' dvAlerts.Table.
        InitializeBindings()
        BindAlertsGrid()

        ' A user with no alerts gets no window: the form closes before the details grid, which
        ' needs a current alert row, is built.
        If Me.dvAlerts.Count = 0 Then
            Me.Close()
            Exit Sub
        End If
        BindAlertDetailsGrid()


        ToolTip1.SetToolTip(Me.grdAlerts, "براي چاپ گزارش بر روي هشدار مورد نظر كليك كرده و سپس Ctrl + P را بفشاريد")
        ToolTip1.SetToolTip(Me.pnlMaster, "براي چاپ گزارش بر روي هشدار مورد نظر كليك كرده و سپس Ctrl + P را بفشاريد")
        Add_BtnPrint()
    End Sub

    Private Sub grdAlerts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAlerts.Click
        Call BindAlertDetailsGrid()

        ' Clears the highlight on every visible row so that only the clicked row remains selected.
        Call Me.Unselect_Grid(Me.grdAlerts)
        Me.grdAlerts.Select(Me.grdAlerts.CurrentCell.RowNumber)
    End Sub
    Private Sub grdAlerts_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAlerts.CurrentCellChanged
        BindAlertDetailsGrid()
    End Sub

    Private Function NewDataGridTextBoxColumn(ByVal aMappingName As String, ByVal aHeaderText As String, ByVal aWidth As Integer) As DataGridTextBoxColumn
        Dim dtc As New DataGridTextBoxColumn
        With dtc
            .MappingName = aMappingName
            .HeaderText = aHeaderText
            .Width = aWidth
        End With
        Return dtc
    End Function

    ''' <summary>
    ''' Restyles the details grid for the alert in the current master row and rebuilds its table
    ''' style from scratch each time.
    ''' </summary>
    Sub BindAlertDetailsGrid()

        Dim AlertSN As String = ""
        If Me.grdAlerts.CurrentRowIndex >= 0 Then
            AlertSN = dvAlerts.Item(grdAlerts.CurrentRowIndex).Item("AlertSN").ToString
            ' If the filter already points at this alert, nothing changes, so the costly restyling
            ' is skipped; this also stops the Click and CurrentCellChanged handlers from doing the
            ' work twice.
            If Me.dvAlertDetails.RowFilter = "AlertID = " + AlertSN Then Exit Sub
            Me.dvAlertDetails.RowFilter = "AlertID = " + AlertSN
        End If

        With Me.grdAlertDetails
            .BackColor = System.Drawing.Color.GhostWhite
            .BackgroundColor = System.Drawing.Color.Lavender
            .BorderStyle = BorderStyle.None
            .CaptionBackColor = System.Drawing.Color.RoyalBlue
            .CaptionFont = New Font("Tahoma", 8, FontStyle.Regular)
            .CaptionForeColor = System.Drawing.Color.Bisque
            .Font = New Font("Tahoma", 10, FontStyle.Regular)
            .ParentRowsBackColor = System.Drawing.Color.Lavender
            .ParentRowsForeColor = System.Drawing.Color.MidnightBlue
            .RightToLeft = RightToLeft.Yes
            .CaptionText = ""
            .DataSource = dvAlertDetails


        End With


        Me.grdAlertDetails.TableStyles.Clear()
        ' create a new table style
        Dim dts As New DataGridTableStyle()
        With dts
            .AlternatingBackColor = System.Drawing.Color.GhostWhite
            .BackColor = System.Drawing.Color.GhostWhite
            .ForeColor = System.Drawing.Color.MidnightBlue
            .GridLineColor = System.Drawing.Color.RoyalBlue
            .HeaderBackColor = System.Drawing.Color.MidnightBlue
            .HeaderFont = New Font("Tahoma", 8, FontStyle.Regular)
            .HeaderForeColor = System.Drawing.Color.Lavender
            .SelectionBackColor = System.Drawing.Color.Teal
            .SelectionForeColor = System.Drawing.Color.PaleGreen
            .MappingName = dvAlertDetails.Table.TableName
            .PreferredColumnWidth = 125
            .PreferredRowHeight = 15
        End With

        With Me.grdAlertDetails

            .SuspendLayout()

            .TableStyles.Clear()
            .TableStyles.Add(dts)

            Dim dtcs As DataGridColumnStyle
            ' Every column starts hidden and read-only; only FieldN columns whose caption is
            ' filled in are shown below.
            For Each dtcs In dts.GridColumnStyles
                With dtcs
                    .Width = 0
                    .ReadOnly = True
                    .NullText = ""
                End With
            Next
            Dim i As Integer = 0
            ' For N from 1 to MAXALERTFIELD, the alert row's CaptionN becomes the header of
            ' FieldN, and WidthN sets its width. A WidthN of -1 gives 100 pixels, so Caption3 =
            ' "x" with Width3 = -1 shows Field3 at width 100, while an empty Caption3 leaves
            ' Field3 at width 0.
            For i = 1 To MAXALERTFIELD
                With dts.GridColumnStyles("Field" + i.ToString)
                    .HeaderText = dvAlerts.Item(grdAlerts.CurrentRowIndex).Item("Caption" + i.ToString).ToString
                    If .HeaderText <> "" Then
                        If CShort(dvAlerts(grdAlerts.CurrentCell.RowNumber).Item("Width" + CStr(i))) = -1 Then
                            .Width = 100
                        Else
                            .Width = CShort(dvAlerts(grdAlerts.CurrentCell.RowNumber).Item("Width" + CStr(i)))
                        End If
                    End If
                End With
            Next


            Me.grdAlertDetails.ResumeLayout(True)
            ' The caption of the details grid is taken from the selected alert's row in the column
            ' of that name.
            Me.grdAlertDetails.CaptionText = dvAlerts.Item(grdAlerts.CurrentRowIndex).Item("عنوان هشدار").ToString
            Me.grdAlertDetails.CaptionForeColor = System.Drawing.Color.White
        End With
    End Sub

    ''' <summary>
    ''' Packs a color with red in the high byte: RevRGB(1, 2, 3) = 3 + 2*256 + 1*65536 = 66051.
    ''' </summary>
    Private Function RevRGB(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer) As Integer
        Return blue + (green * 256) + (red * 65536)
    End Function

    ''' <summary>
    ''' Styles the master grid and replaces its generated columns with DataGridTextBoxColumn_Color
    ''' columns.
    ''' </summary>
    Sub BindAlertsGrid()

        With Me.grdAlerts
            .BackColor = System.Drawing.Color.GhostWhite
            .BackgroundColor = System.Drawing.Color.Lavender
            .BorderStyle = BorderStyle.None
            .CaptionBackColor = System.Drawing.Color.RoyalBlue
            .CaptionFont = New Font("Tahoma", 8, FontStyle.Regular)
            .CaptionForeColor = System.Drawing.Color.Bisque
            .Font = New Font("Tahoma", 10, FontStyle.Regular)
            .ParentRowsBackColor = System.Drawing.Color.Lavender
            .ParentRowsForeColor = System.Drawing.Color.MidnightBlue
            .RightToLeft = RightToLeft.Yes
            .CaptionText = "هشدارها"
            .DataSource = dvAlerts
        End With


        Me.grdAlerts.TableStyles.Clear()
        ' create two new tables styles
        Dim MasterGridTableStyle1 As New DataGridTableStyle()
        Dim MasterGridTableStyle As New DataGridTableStyle()
        With MasterGridTableStyle
            .AlternatingBackColor = System.Drawing.Color.GhostWhite
            .BackColor = System.Drawing.Color.GhostWhite
            .ForeColor = System.Drawing.Color.MidnightBlue
            .GridLineColor = System.Drawing.Color.RoyalBlue
            .HeaderBackColor = System.Drawing.Color.MidnightBlue
            .HeaderFont = New Font("Tahoma", 8, FontStyle.Regular)
            .HeaderForeColor = System.Drawing.Color.Lavender
            .SelectionBackColor = System.Drawing.Color.Teal
            .SelectionForeColor = System.Drawing.Color.PaleGreen
            .MappingName = dvAlerts.Table.TableName
            .PreferredColumnWidth = 200
            .PreferredRowHeight = 15
        End With

        With Me.grdAlerts
            .SuspendLayout()
            ' first MasterGridTableStyle1 and its Column
            .TableStyles.Clear()
            ' The temporary style is added to the grid so that its column collection can be read;
            ' each of its columns is then copied into MasterGridTableStyle, and the temporary
            ' style is removed afterwards.
            .TableStyles.Add(MasterGridTableStyle1)
            Dim i As Integer = 1
            Dim dtcs As DataGridColumnStyle

            For Each dtcs In MasterGridTableStyle1.GridColumnStyles
                Dim rl As New DataGridTextBoxColumn_Color

                rl.HeaderText = dtcs.HeaderText
                rl.MappingName = dtcs.MappingName

                rl.TextBox.Enabled = False

                ' The counter i increases only for visible columns, so after the first four
                ' columns it stays at 5, and every later column gets a width of 0.
                If i > MAXALERTMASTERVISIBLEFIELD Then
                    rl.Width = 0
                Else
                    rl.ReadOnly = True
                    rl.NullText = ""

                    ' Columns with a special name get fixed widths, centering and Persian headers;
                    ' any other visible column is 170 pixels wide.
                    If rl.MappingName = "عنوان هشدار" Then
                        rl.Width = 400
                    Else
                        If rl.MappingName.Trim = "DetailCount" Then
                            rl.HeaderText = "تعداد هشدارها"
                            rl.Width = 80
                            rl.Alignment = HorizontalAlignment.Center
                        Else
                            If rl.MappingName.Trim = "TimeDate" Then
                                rl.HeaderText = "تاريخ و زمان ايجاد هشدار"
                                rl.Width = 120
                                rl.Alignment = HorizontalAlignment.Center
                            Else
                                rl.Width = 170
                            End If
                        End If
                    End If

                    i = i + 1

                End If

                MasterGridTableStyle.GridColumnStyles.Add(rl)



            Next

            MasterGridTableStyle.SelectionBackColor = Color.WhiteSmoke

            .TableStyles.Remove(MasterGridTableStyle1)
            .TableStyles.Add(MasterGridTableStyle)
            .ResumeLayout(True)

        End With

    End Sub


    ''' <summary>
    ''' Builds its own connection string from PAP.INI, replacing each angle-bracket token with the
    ''' matching INI value; the password is first passed through tpDecodeStr_, and the timeout
    ''' defaults to 60 when the key is missing.
    ''' </summary>
    Sub CreateDataSet()
        '-------------------------------
        Dim CnStr As String = "Server=<Server>;DataBase=Common;Pwd=<PWD>;User ID=<UserID>;Connect Timeout=<Timeout>"
        '****************************************************
        'Read from  PapInfo
        '****************************************************
        Dim ProfileConn As New CProfile(AppPath + "PAP.INI", "AlertServerInfo")
        Dim vServer As String = ProfileConn("Server", "")
        Dim vPwd, vUserID, Vtimeout As String
        vUserID = ProfileConn("UserID", "")
        vPwd = ProfileConn("Password", "")
        vPwd = tpDecodeStr_(vPwd)
        Vtimeout = ProfileConn("Timeout", "60")
        CnStr = CnStr.Replace("<Server>", vServer)
        CnStr = CnStr.Replace("<PWD>", vPwd)
        CnStr = CnStr.Replace("<UserID>", vUserID)
        CnStr = CnStr.Replace("<Timeout>", Vtimeout)
        '-------------------------------
        Try

            Dim c As Object
            ' The query yields 0 when the settings table has no row or a null flag, so only a
            ' nonzero flag selects the INI connection.
            c = CnAlerts.ExecuteScaler("Select Isnull((Select Top 1 Isnull(ReadFromInifile,0) from ___Alerts_Readfrominifile),0)")

            If c Then

                cnA = New CConnection(CnStr)
                ' When the INI connection fails to open, the method returns and the views stay
                ' Nothing, so the form's Load closes it.
                If Not cnA.OpenConnection Then Exit Sub
                ReadAlerts(cnA)
                cnA.CloseConnection()
                cnA = Nothing

            Else
                ReadAlerts(CnAlerts)
            End If
        Catch ex As Exception
            ' Any error is shown to the user and swallowed; the Finally block still closes both
            ' connections.
            MsgBox(ex.Message)
        Finally
            If Not cnA Is Nothing Then cnA.CloseConnection()
            CnAlerts.CloseConnection()
        End Try
    End Sub

    Private Sub ReadAlerts(ByRef Cn As CConnection)
        ' Both views are filtered by the same UserID, so the detail rows always belong to the same
        ' user as the alerts.
        dvAlerts = Cn.NewDataView("SELECT * FROM ___vwAlerts_New WHERE UserID = " + UserID.ToString)
        dvAlertDetails = Cn.NewDataView("SELECT * FROM ___vwAlertDetails  WHERE UserID = " + UserID.ToString)
    End Sub

    Private Sub InitializeBindings()
        Dim p As New Binding("BackColor", dvAlerts, "Color")
    End Sub

    ''' <summary>
    ''' With the default Count of -1 it unselects rows 0 to VisibleRowCount - 1; with 8 visible
    ''' rows, that is rows 0 to 7.
    ''' </summary>
    Private Sub Unselect_Grid(ByRef Grid As DataGrid, Optional ByVal Count As Integer = -1)
        If Count = -1 Then Count = Grid.VisibleRowCount - 1
        For i As Integer = 0 To Count
            'Unselect Rows
            Grid.UnSelect(i)
        Next
    End Sub
    Private Sub grdAlertDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdAlertDetails.KeyDown
        ' In VB the = comparison binds tighter than And, so this tests the Control flag together
        ' with whether the key is P.
        If e.Control And e.KeyCode = Windows.Forms.Keys.P Then Me.GoToPrint()
    End Sub

    Private Sub frmAlerts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.Control And e.KeyCode = Windows.Forms.Keys.P Then Me.GoToPrint()
    End Sub

    Private Sub grdAlerts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdAlerts.KeyDown
        If e.Control And e.KeyCode = Windows.Forms.Keys.P Then Me.GoToPrint()
    End Sub

    Private Sub Add_BtnPrint()
        With BtnPrint
            .Top = 0
            .Left = 2
            .Width = 70
            .Height = 18
            .Text = "چاپ"
            .Font = New Font("Arial", 8.5)
            .Cursor = Cursors.Hand
            .FlatStyle = FlatStyle.Flat
            .BackColor = Color.WhiteSmoke
        End With
        ' Because it is a child of grdAlertDetails, the button sits at the grid's top-left corner;
        ' BringToFront keeps it above the grid's caption area.
        Me.grdAlertDetails.Controls.Add(BtnPrint)
        BtnPrint.Visible = True
        BtnPrint.BringToFront()
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        Me.GoToPrint()
    End Sub

    Private Sub GoToPrint()

        ' The details table is copied into a separate DataSet, and the current RowFilter is copied
        ' onto its default view, so that only the selected alert's rows are passed to
        ' PrintHandler.
        Dim TempDataSet As New DataSet
        TempDataSet.Merge(dvAlertDetails.Table)
        TempDataSet.Tables(0).DefaultView.RowFilter = dvAlertDetails.RowFilter

        ' The company system ID and the report title are both read from the alert in the current
        ' master row.
        With New PrintHandler(TempDataSet, grdAlertDetails, CInt(dvAlerts(grdAlerts.CurrentRowIndex).Item("CompanySystemID")), "هشدار " + dvAlerts.Item(grdAlerts.CurrentRowIndex).Item("عنوان هشدار").ToString, "Tahoma", "Traffic", False)
            .PageSetupDialog(True)
            .PrintPreview()
            TempDataSet.Dispose()
            TempDataSet = Nothing
        End With
    End Sub

    Private Sub frmAlerts_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clears the shared flag so that the rest of the program sees the alert window as no
        ' longer shown.
        Flg_ShowAlert = False
    End Sub

    Private Sub frmAlerts_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' When the window is activated while minimized, it is restored maximized.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

End Class
