' Shows a user's alerts in a master grid and, for the selected alert, its detail rows in a second
' grid, with printing and a tab-separated export of those details. CreateDataSet must run before
' the form loads: it chooses a connection, and ReadAlerts fills dvAlerts and dvAlertDetails. Load
' closes the form when those views are missing or there are no alerts. The master grid's current
' row drives the rest: BindAlertDetailsGrid filters the details by that alert's AlertSN and takes
' column captions and widths from it, and GoToPrint and ExportXLS read the same row. Ctrl+P on the
' form or either grid, or the print button, opens a print preview of the filtered details.
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports Cryptography
Public Class frmAlertsPos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both buttons are placed inside the details grid by Add_BtnPrint and Add_BtnExcel during
    ''' Load, not by the designer.
    ''' </summary>
    Private WithEvents BtnPrint As New Button
    Private WithEvents BtnExportExcel As New Button
    ''' <summary>
    ''' Holds only the AlertDetail table that ExportXLS fills, so Tables(0) and
    ''' Tables("AlertDetail") name the same table there.
    ''' </summary>
    Private DS As DataSet = New DataSet
    ''' <summary>
    ''' Bound to the shared cn connection when the form is constructed; ExportXLS replaces its
    ''' command text and parameters before each fill.
    ''' </summary>
    Private SqlAlert As SqlDataAdapter = New SqlDataAdapter("Select * from ___vwAlertDetails_k  ", cn.Connection)

#Region "Initial Variables"

    Protected DidPreviouslyConnect As Boolean = False

    ''' <summary>
    ''' Filled by ReadAlerts; Load checks it for Nothing, so CreateDataSet has to run before the
    ''' form is shown.
    ''' </summary>
    Public dvAlerts As DataView
    Private dvAlertDetails, dvSales As DataView
    Private sda As SqlDataAdapter
    Protected strConn As String = "Server=<Server>;DataBase=Common;Pwd=<PWD>;User ID=<UserID>;Connect Timeout=<Timeout>"
    Private cnA As CConnection
    Public UserID As Integer = 1
    Public CompanySystemSN As Decimal = 49.021D
    ''' <summary>
    ''' Number of FieldN, CaptionN and WidthN column triples that BindAlertDetailsGrid reads for
    ''' each alert.
    ''' </summary>
    Private MAXALERTFIELD As Integer = 12
    ''' <summary>
    ''' Count of master grid columns that get a visible width; every later column gets width 0.
    ''' </summary>
    Private MAXALERTMASTERVISIBLEFIELD As Integer = 10

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The window title comes from the assembly's title attribute.
        Dim A As New AssemblyInfo
        Text = A.Title

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim DLG As New frmAbout
        DLG.ShowDialog(Me)
        DLG.Dispose()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs)
        Close()
    End Sub

    Private Sub frmAlertsPos_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' With no views (reading the alerts failed and the error was shown) the form closes too.
        If dvAlerts Is Nothing Then
            Close()
            Exit Sub
        End If
        ' The master grid must be bound before alerts are counted, and the details grid only
        ' afterwards, since BindAlertDetailsGrid reads the current alert row.
        InitializeBindings()
        BindAlertsGrid()
        ' With zero alerts there is no current row for the details grid to read, so the form
        ' closes instead.
        If dvAlerts.Count = 0 Then
            Close()
            Exit Sub
        End If
        BindAlertDetailsGrid()

        ToolTip1.SetToolTip(grdAlerts, "براي چاپ گزارش بر روي هشدار مورد نظر كليك كرده و سپس Ctrl + P را بفشاريد")
        ToolTip1.SetToolTip(pnlMaster, "براي چاپ گزارش بر روي هشدار مورد نظر كليك كرده و سپس Ctrl + P را بفشاريد")
        Add_BtnPrint()
        Add_BtnExcel()

    End Sub


    Private Sub Add_BtnExcel()
        With BtnExportExcel
            .Top = 0
            .Left = 100
            .Width = 70
            .Height = 18
            .Text = "Excel"
            .Font = New System.Drawing.Font("Arial", 8.5)
            .Cursor = Cursors.Hand
            .FlatStyle = FlatStyle.Flat
            .BackColor = Color.WhiteSmoke
        End With
        ' Added to the details grid's own controls at its top edge, beside the print button at
        ' Left 2, so both move with the grid; BringToFront keeps it above the grid's painting.
        grdAlertDetails.Controls.Add(BtnExportExcel)
        BtnExportExcel.Visible = True
        BtnExportExcel.BringToFront()
    End Sub

    Private Sub grdAlerts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles grdAlerts.Click
        BindAlertDetailsGrid()
        ' After rebinding, clears the selection on the visible rows and highlights only the
        ' clicked row.
        Unselect_Grid(grdAlerts)
        grdAlerts.Select(grdAlerts.CurrentCell.RowNumber)
    End Sub

    Private Sub grdAlerts_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdAlerts.CurrentCellChanged
        BindAlertDetailsGrid()
    End Sub

    ''' <summary>
    ''' Factory for a text column style with the given mapping, header and width.
    ''' </summary>
    Private Function NewDataGridTextBoxColumn(ByVal aMappingName As String, ByVal aHeaderText As String, ByVal aWidth As Integer) As DataGridTextBoxColumn
        Dim aDataGridTextBoxColumn As New DataGridTextBoxColumn()
        With aDataGridTextBoxColumn

            .MappingName = aMappingName
            .HeaderText = aHeaderText
            .Width = aWidth
        End With

        Return aDataGridTextBoxColumn
    End Function

    Public Sub BindAlertDetailsGrid()
        Dim s As String = ""
        ' With no current alert row the existing filter is left as it is.
        If grdAlerts.CurrentRowIndex >= 0 Then
            s = dvAlerts(grdAlerts.CurrentRowIndex)("AlertSN").ToString
            ' Returns early when the same alert is already shown, so repeated clicks on one row do
            ' not rebuild the styles. Example: AlertSN 7 gives the filter "AlertID = 7"; a second
            ' call for that row stops here.
            If dvAlertDetails.RowFilter = "AlertID = " + s Then Exit Sub
            dvAlertDetails.RowFilter = "AlertID = " + s
        End If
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
            .DataSource = dvAlertDetails
        End With

        grdAlertDetails.TableStyles.Clear()
        Dim TableStyle As New DataGridTableStyle
        With TableStyle
            .AlternatingBackColor = Color.GhostWhite
            .BackColor = Color.GhostWhite
            .ForeColor = Color.MidnightBlue
            .GridLineColor = Color.RoyalBlue
            .HeaderBackColor = Color.MidnightBlue
            .HeaderFont = New Font("Tahoma", 8, FontStyle.Regular)
            .HeaderForeColor = Color.Lavender
            .SelectionBackColor = Color.Teal
            .SelectionForeColor = Color.PaleGreen
            ' The code below relies on column styles existing, by index and by FieldN name, once
            ' this style is added to the grid.
            .MappingName = dvAlertDetails.Table.TableName
            .PreferredColumnWidth = 125
            .PreferredRowHeight = 15
        End With

        grdAlertDetails.SuspendLayout()
        grdAlertDetails.TableStyles.Clear()
        grdAlertDetails.TableStyles.Add(TableStyle)

        ' The fourth column style (index 3) shows numbers with thousands separators; 1234567
        ' appears as 1,234,567, and 0 as empty text.
        CType(grdAlertDetails.TableStyles(0).GridColumnStyles(3), DataGridTextBoxColumn).Format = "#,###"



        ' Every column starts hidden and read-only; only FieldN columns with a caption are given a
        ' width again below.
        For Each GridColumnStyle As DataGridColumnStyle In TableStyle.GridColumnStyles
            With GridColumnStyle
                .Width = 0
                .ReadOnly = True
                .NullText = ""
            End With
        Next

        Dim J As Integer = 0
        ' For each J from 1 to 12, the current alert supplies the header (CaptionJ) and width
        ' (WidthJ) of column FieldJ. An empty caption leaves the column at width 0, and WidthJ of
        ' -1 means a default of 100. Example: Caption2 set with Width2 = -1 shows Field2 at 100
        ' pixels; an empty Caption5 keeps Field5 hidden.
        For J = 1 To MAXALERTFIELD
            Dim AlertField As DataGridColumnStyle = TableStyle.GridColumnStyles("Field" & J.ToString)
            AlertField.HeaderText = dvAlerts(grdAlerts.CurrentRowIndex)("Caption" & J.ToString).ToString
            If AlertField.HeaderText <> "" Then
                If CType(dvAlerts(grdAlerts.CurrentCell.RowNumber)("Width" & J), Short) = -1 Then
                    AlertField.Width = 100
                Else
                    AlertField.Width = CType(dvAlerts(grdAlerts.CurrentCell.RowNumber)("Width" & J), Short)
                End If
            End If
        Next
        grdAlertDetails.ResumeLayout(True)

        ' The caption takes the title column of the current alert row.
        grdAlertDetails.CaptionText = dvAlerts(grdAlerts.CurrentRowIndex)("عنوان هشدار").ToString
        grdAlertDetails.CaptionForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Packs three colour parts into one integer as red*65536 + green*256 + blue; for example (1,
    ''' 2, 3) gives 65536 + 512 + 3 = 66051.
    ''' </summary>
    Private Function RevRGB(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer) As Integer
        RevRGB = blue + green * 256 + red * 65536
    End Function

    Public Sub BindAlertsGrid()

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
            .RightToLeft = RightToLeft.Yes
            .CaptionText = "هشدارها"
            .DataSource = dvAlerts
        End With

        grdAlerts.TableStyles.Clear()
        ' TableStyle only supplies column styles to copy; each is rebuilt into TableStyle1, which
        ' then replaces it in the grid.
        Dim TableStyle As New DataGridTableStyle
        Dim TableStyle1 As New DataGridTableStyle
        With TableStyle1
            .AlternatingBackColor = Color.DarkGray
            .BackColor = Color.DarkGray
            .ForeColor = Color.MidnightBlue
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

        grdAlerts.SuspendLayout()
        grdAlerts.TableStyles.Clear()
        grdAlerts.TableStyles.Add(TableStyle)
        ' i counts the columns styled so far and grows only in the visible branch. Once it passes
        ' MAXALERTMASTERVISIBLEFIELD, every further column gets width 0; with a limit of 10, the
        ' eleventh column onward is hidden.
        Dim i As Integer = 1
        For Each GridColumnStyle As DataGridColumnStyle In TableStyle.GridColumnStyles
            ' AlertStyle is used for most columns; GT is used instead for the six count and rial
            ' columns chosen after this block.
            Dim AlertStyle As New DataGridTextBoxColumn_Color
            Dim GT As New DataGridTextBoxColumn
            With AlertStyle
                .HeaderText = GridColumnStyle.HeaderText
                .MappingName = GridColumnStyle.MappingName
                .TextBox.Enabled = False
                If i > MAXALERTMASTERVISIBLEFIELD Then
                    .Width = 0
                Else
                    .ReadOnly = True
                    .NullText = ""
                    ' Named columns get fixed header text, width, format or alignment; any other
                    ' visible column defaults to width 110.
                    If .MappingName = "عنوان هشدار" Then
                        .Width = 310
                    ElseIf .MappingName.Trim = "DetailCount" Then
                        .HeaderText = "تعداد هشدارها"
                        .Width = 80
                        .Format = "#,###"
                    ElseIf .MappingName.Trim = "TimeDate" Then
                        .HeaderText = "تاريخ و زمان ايجاد هشدار"
                        .Width = 120
                        .Alignment = HorizontalAlignment.Center
                    ElseIf .MappingName.Trim = "SumCount" Then
                        GT.HeaderText = GridColumnStyle.HeaderText
                        GT.MappingName = GridColumnStyle.MappingName
                        GT.TextBox.Enabled = False
                        GT.HeaderText = "مجموع موجودي"
                        GT.Width = 120
                        GT.Format = "#,###"
                        GT.ReadOnly = True
                        GT.NullText = ""
                    ElseIf .MappingName.Trim = "SumRial" Then
                        GT.HeaderText = GridColumnStyle.HeaderText
                        GT.MappingName = GridColumnStyle.MappingName
                        GT.TextBox.Enabled = False
                        GT.HeaderText = "مجموع ريال"
                        GT.Width = 100
                        GT.Format = "#,###"
                        GT.ReadOnly = True
                        GT.NullText = ""
                    ElseIf .MappingName.Trim = "a_Count" Then
                        GT.HeaderText = GridColumnStyle.HeaderText
                        GT.MappingName = GridColumnStyle.MappingName
                        GT.TextBox.Enabled = False
                        GT.HeaderText = "موجودي اماني"
                        GT.Width = 100
                        GT.Format = "#,###"
                    ElseIf .MappingName.Trim = "a_Rial" Then
                        GT.HeaderText = GridColumnStyle.HeaderText
                        GT.MappingName = GridColumnStyle.MappingName
                        GT.TextBox.Enabled = False
                        GT.HeaderText = "ريال اماني"
                        GT.Width = 100
                        GT.Format = "#,###"
                    ElseIf .MappingName.Trim = "g_Count" Then
                        GT.HeaderText = GridColumnStyle.HeaderText
                        GT.MappingName = GridColumnStyle.MappingName
                        GT.TextBox.Enabled = False
                        GT.HeaderText = "موجودي قطعي"
                        GT.Width = 100
                        GT.Format = "#,###"
                    ElseIf .MappingName.Trim = "g_Rial" Then
                        GT.HeaderText = GridColumnStyle.HeaderText
                        GT.MappingName = GridColumnStyle.MappingName
                        GT.TextBox.Enabled = False
                        GT.HeaderText = "ريال قطعي"
                        GT.Width = 100
                        GT.Format = "#,###"
                    Else
                        .Width = 110
                    End If
                    i += 1
                End If
                ' Which style is added depends only on the mapping name, so these six columns
                ' always use the plain GT style.
                If .MappingName.Trim = "SumRial" Or .MappingName.Trim = "SumCount" Or .MappingName.Trim = "a_Count" Or .MappingName.Trim = "a_Rial" Or .MappingName.Trim = "g_Count" Or .MappingName.Trim = "g_Rial" Then
                    TableStyle1.GridColumnStyles.Add(GT)
                Else
                    TableStyle1.GridColumnStyles.Add(AlertStyle)
                End If
            End With
        Next
        TableStyle1.SelectionBackColor = Color.WhiteSmoke
        ' The generated style is swapped for the rebuilt one while layout is suspended.
        grdAlerts.TableStyles.Remove(TableStyle)
        grdAlerts.TableStyles.Add(TableStyle1)
        grdAlerts.ResumeLayout(True)
    End Sub

    Public Sub CreateDataSet()
        Dim strConn As String = "Server=<Server>;DataBase=Common;Pwd=<PWD>;User ID=<UserID>;Connect Timeout=<Timeout>"
        Dim _blnElmelin As Boolean
        Dim _strServer, _strUserID, _strPassword, _strDecodePassword, _strTimeout As String
        ' Server, UserID, Password and Timeout come from the ServerInfo section of PAP.INI under
        ' AppPath. Timeout defaults to "60", and the password is passed through tpDecodeStr_
        ' before use.
        Dim cp As New CProfile(AppPath + "PAP.INI", "ServerInfo")
        _strServer = cp("Server", "")
        _strUserID = cp("UserID", "")
        _strPassword = cp("Password", "")
        _strDecodePassword = tpDecodeStr_(_strPassword)
        _strTimeout = cp("Timeout", "60")

        ' Each placeholder in the local template is replaced by its setting; the database stays
        ' fixed to Common.
        strConn = strConn.Replace("<Server>", _strServer)
        strConn = strConn.Replace("<PWD>", _strDecodePassword)
        strConn = strConn.Replace("<UserID>", _strUserID)
        strConn = strConn.Replace("<Timeout>", _strTimeout)
        Try
            ' A scalar query on the shared cn picks the source: True reads the alerts through a
            ' new connection built from strConn, and False reads them through cn itself.
            _blnElmelin = cn.ExecuteScaler("Select cast(1 as bit)")
            If _blnElmelin Then
                cnA = New CConnection(strConn)
                If Not cnA.OpenConnection Then Exit Sub

                cnA.OpenConnection()

                ReadAlerts(cnA)

                cnA.CloseConnection()

            Else
                ReadAlerts(cn)
            End If

        Catch ex As Exception
            ' On any error the message is shown and dvAlerts keeps its earlier value, which is
            ' Nothing on a first call, so Load then closes the form.
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub

    Private Sub ReadAlerts(ByRef Cn As CConnection)
        ' Both views are filtered by UserID, and alerts are sorted by the company-name column,
        ' then by OrderNo. The details view holds every detail row for the user, and
        ' BindAlertDetailsGrid narrows it with a RowFilter for each alert.
        dvAlerts = Cn.NewDataView("SELECT * FROM ___vwAlerts_New_k  WHERE UserID = " + Me.UserID.ToString + " order by [نام شرکت] , OrderNo")
        dvAlertDetails = Cn.NewDataView("SELECT * FROM ___vwAlertDetails_k  WHERE UserID = " + Me.UserID.ToString)
    End Sub

    Private Sub InitializeBindings()
        Dim B As New Binding("BackColor", dvAlerts, "Color")
    End Sub

    Private Sub Unselect_Grid(ByRef Grid As DataGrid, Optional ByVal Count As Integer = -1)
        ' The default of -1 means all visible rows: with 5 visible rows, indexes 0 to 4 are
        ' unselected.
        If Count = -1 Then Count = Grid.VisibleRowCount - 1
        For i As Integer = 0 To Count
            Grid.UnSelect(i)
        Next
    End Sub

    Private Sub grdAlertDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdAlertDetails.KeyDown
        ' The comparison binds before And, so this tests that Control is held and the key is P;
        ' the form and both grids route Ctrl+P to GoToPrint the same way.
        If (e.Control And e.KeyCode = Keys.P) Then

            GoToPrint()
        End If
    End Sub

    Private Sub frmAlertsPos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.Control And e.KeyCode = Keys.P) Then

            GoToPrint()
        End If
    End Sub

    Private Sub grdAlerts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdAlerts.KeyDown
        If (e.Control And e.KeyCode = Keys.P) Then

            GoToPrint()
        End If
    End Sub

    Private Sub Add_BtnPrint()
        With BtnPrint
            .Top = 0
            .Left = 2
            .Width = 70
            .Height = 18
            .Text = "چاپ"
            .Font = New System.Drawing.Font("Arial", 8.5)
            .Cursor = Cursors.Hand
            .FlatStyle = FlatStyle.Flat
            .BackColor = Color.WhiteSmoke
        End With
        grdAlertDetails.Controls.Add(BtnPrint)
        BtnPrint.Visible = True
        BtnPrint.BringToFront()
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        GoToPrint()
    End Sub


    Private Sub GoToPrint()
        ' Merge copies the whole details table into a new DataSet. The grid's RowFilter is then
        ' reapplied to the copy's default view, so the print data is limited to the current alert.
        Dim PrintDT As DataSet = New DataSet()
        PrintDT.Merge(dvAlertDetails.Table)
        PrintDT.Tables(0).DefaultView.RowFilter = dvAlertDetails.RowFilter


        ' PrintHandler receives the copy, the details grid, the current alert's CompanySystemID,
        ' and a title made of a fixed prefix plus the alert title.
        Dim fPrint As PrintHandler = New PrintHandler(PrintDT, grdAlertDetails, _
                                       dvAlerts(grdAlerts.CurrentRowIndex)("CompanySystemID") _
                                      , "هشدار " + dvAlerts(grdAlerts.CurrentRowIndex)("عنوان هشدار").ToString _
                                      , "Tahoma", "Traffic", False)
        ' Page setup comes first, then the preview; the copy is disposed only after PrintPreview
        ' returns.
        fPrint.PageSetupDialog(True)
        fPrint.PrintPreview()
        PrintDT.Dispose()
        PrintDT = Nothing

    End Sub

    Private Sub frmAlertsPos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Resets the shared flag Flg_ShowAlertPos to False as the form closes.
        Flg_ShowAlertPos = False
    End Sub

    Private Sub frmAlertsPos_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Whenever the form is activated, a minimized window is brought back maximized.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Function ExportXLS() As Boolean
        Dim rValue As Boolean
        Try
            rValue = False

            Dim SaveFD As SaveFileDialog = New SaveFileDialog
            Dim C As DataColumn
            ' Exports only Field1 to Field11, for the current user and the current alert's
            ' AlertSN. Field3 and Field4 come back as bigint and Field5 to Field9 as
            ' nvarchar(4000); both ids are passed as parameters.
            SqlAlert.SelectCommand.CommandText = "Select Field1 , Field2 , Convert(Bigint,Field3) AS Field3 , " & _
                                                                       "Convert(Bigint,Field4) AS Field4 , " & _
                                                                       "Convert(nVarChar(4000),Field5) AS Field5 , " & _
                                                                       "Convert(nVarChar(4000),Field6 ) AS Field6, " & _
                                                                       "Convert(nVarChar(4000),Field7 ) AS Field7 , " & _
                                                                       "Convert(nVarChar(4000),Field8 ) AS Field8 , " & _
                                                                       "Convert(nVarChar(4000),Field9 ) AS Field9 , Field10 , Field11 " & _
                                                               " from ___vwAlertDetails_k Where UserId = @UserId and AlertId = @AlertId"
            SqlAlert.SelectCommand.Parameters.Clear()
            SqlAlert.SelectCommand.Parameters.AddWithValue("@UserId", UserID)
            SqlAlert.SelectCommand.Parameters.AddWithValue("@AlertId", dvAlerts(grdAlerts.CurrentRowIndex)("AlertSN"))

            ' Fill appends to an existing table, so earlier rows are cleared first; otherwise a
            ' second export would also contain the previous alert's rows.
            If DS.Tables.Contains("AlertDetail") Then DS.Tables("AlertDetail").Clear()
            SqlAlert.Fill(DS, "AlertDetail")

            SaveFD.Filter = "xls files (*.xls)|*.xls"
            SaveFD.ShowDialog()
            ' An empty file name, as when the dialog is cancelled, returns False and writes no
            ' file.
            If SaveFD.FileName.Trim = "" Then Exit Function
            ' The output is tab-separated UTF-16 text with an .xls extension, and it overwrites
            ' any existing file.
            Dim file As New IO.StreamWriter(SaveFD.FileName.Trim, False, System.Text.Encoding.Unicode)

            'Write Headers
            For i As Integer = 0 To DS.Tables("AlertDetail").Columns.Count - 1

                C = DS.Tables("AlertDetail").Columns(i)
                ' Headers are written for every column but one whose PrintWidth extended property
                ' is 0 or less; a filled table has none, so each column gets its header.
                If DS.Tables("AlertDetail").Columns(C.ColumnName).ExtendedProperties("PrintWidth") Is Nothing OrElse DS.Tables("AlertDetail").Columns(C.ColumnName).ExtendedProperties("PrintWidth") > 0 Then
                    ' Each header is prefixed with U+202B, the right-to-left embedding mark, and
                    ' followed by a tab.
                    file.Write(ChrW(&H202B) + DS.Tables("AlertDetail").Columns(i).Caption + ControlChars.Tab)
                End If
            Next
            file.WriteLine()
            'Write Items
            For i As Integer = 0 To DS.Tables(0).DefaultView.Count - 1
                For Each C In DS.Tables(0).Columns
                    file.Write(DS.Tables("AlertDetail").DefaultView(i).Item(C.ColumnName).ToString _
                     + ControlChars.Tab)
                Next
                ' Each row ends with a tab, then a line break.
                file.WriteLine()
            Next
            file.Close()
            rValue = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' True only after the file has been closed; a caught exception is shown and False is
        ' returned.
        Return rValue
    End Function

    Private Sub BtnExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExportExcel.Click
        ' The success message appears only when ExportXLS returns True; on cancel nothing more is
        ' shown, and errors were already reported by ExportXLS.
        If ExportXLS() Then
            MsgBox("عمليات با موفقيت به اتمام رسيد", MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "هشدار")
        End If
    End Sub


End Class
