' Shows summarized sales, invoice and stock figures in a Janus GridEX grid. The user picks a
' layout with radio buttons and, for sales layouts, which measure groups to include with chkTedad,
' chkRial and chkVazn. Each layout path writes SQL into the shared SqlCumulative adapter's
' SelectCommand, replaces the form-level DataSet Ds, fills a table always named
' cumulative_SaleFact, rebinds the grid and calls grdcumulativeSetFormat to reapply grouping and
' number formatting. The checkbox choices are read from the registry on load and written back when
' the form closes. The Excel export and the percentage view both work on whatever table Ds and the
' grid currently share, so every reload path rebinds the two together.
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System.IO

Public Class frmcumulative

    ''' <summary>
    ''' Holds the single result table, always named cumulative_SaleFact, that the grid is bound to.
    ''' Handlers replace it with a new DataSet rather than clearing it. ExportXLS reads it both by
    ''' that name and as Tables(0), which is the same table because only one table is ever filled
    ''' into it.
    ''' </summary>
    Dim Ds As New DataSet
    ''' <summary>
    ''' Reused by both registry routines. It points at HKCU\SOFTWARE\PAPNETCOLUMN only while the
    ''' checkbox states are read or written, and each routine closes it before returning normally.
    ''' </summary>
    Public regKey As Microsoft.Win32.RegistryKey

    ''' <summary>
    ''' Designer constructor. The controls exist only after InitializeComponent, so any code that
    ''' touches the checkboxes, the grid or the adapter must come after that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Runs the startup sequence in order: restore checkbox states, fill the company combo, load
    ''' the default product/company/branch sales summary, format the grid, and show the last
    ''' calculation date and time. The registry read must come first because the three measure
    ''' checkboxes decide which sum columns enter the query. Any failure jumps to the Catch block,
    ''' which closes the connection in case a scalar read left it open.
    ''' </summary>
    Private Sub frmcumulative_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.SettingRegisteryForOpen()
            ' Maximizing here, before any data is loaded, means AutoSizeColumns in
            ' grdcumulativeSetFormat works against the full-screen grid width.
            Me.WindowState = FormWindowState.Maximized
            Dim DsCompany As New DataSet

            ' The combo is bound by CompanyId. btnRefresh later compares SelectedValue with two
            ' fixed ids to choose a connection string, so the values stored in cumulative_Company
            ' decide whether that switch ever happens.
            SqlCumulative.SelectCommand.CommandText = "Select CompanyId , CompanyName From cumulative_Company"
            SqlCumulative.Fill(DsCompany, "Company")
            cboCompany.DataSource = DsCompany.Tables("Company")
            cboCompany.ValueMember = "CompanyId"
            cboCompany.DisplayMember = "CompanyName"

            ' The three text columns come first. In this layout grdcumulativeSetFormat groups on
            ' columns 1 and 2, which come from CompanyName and CityName, and its numeric loop
            ' skips column 0.
            Dim SqlText As String
            SqlText = "Select PtypeDesc As [گروه كالا], CompanyName As [شركت],CityName As [شعبه] "
            ' Each checked box adds four sum columns (eight for weight). With no box checked, the
            ' select ends after the three text columns and the query returns only the grouping
            ' keys. The caption suffix -O marks sums of the typeCode 0 columns and -F those of
            ' typeCode 1, matching the derived table below.
            If chkTedad.Checked Then
                SqlText &= ",sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" & _
                ",sum(OAmount_Current0) as [تعداد-ماه جاري-O]" & _
                ",sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" & _
                ",sum(OAmount_Current1) as [تعداد-ماه جاري-F]"
            End If
            If chkRial.Checked Then
                SqlText &= ",sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" & _
                ",sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" & _
                ",sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" & _
                ", sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]"
            End If
            ' Only the weight block ends with a trailing space. The other blocks end on a closing
            ' bracket, and SQL Server accepts a bracketed alias followed directly by From, so the
            ' text stays valid whichever boxes are checked.
            If chkVazn.Checked Then
                SqlText &= ",sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" & _
                ", sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" & _
                ",sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" & _
                ", sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" & _
                ", sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" & _
                ", sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" & _
                ", sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" & _
                ", sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F] "
            End If

            ' The derived table T splits each of the four measures, for both the Last and Current
            ' periods, into two columns by typeCode. The non-matching column gets 0, so the outer
            ' sums separate the totals per type. Example: in one PtypeDesc/CityName/CompanyName
            ' group, a typeCode 0 row with OAmount_Last 5 and a typeCode 1 row with OAmount_Last 3
            ' give sum(OAmount_Last0) = 5 and sum(OAmount_Last1) = 3. Rows with any other typeCode
            ' add 0 to all sixteen columns.
            SqlText &= "From ( Select CompanyName , CityName,TypeName,PtypeDesc " & _
            ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" & _
            ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" & _
            ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" & _
            ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" & _
            ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" & _
            ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" & _
            ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" & _
            ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" & _
            ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" & _
            ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" & _
            ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" & _
            ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" & _
            ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" & _
            ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" & _
            ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" & _
            ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1  from cumulative_SaleFact2 with(Nolock))   as T Group By PtypeDesc,CityName , CompanyName " & _
            "order by  CompanyName ,CityName "
            ' The NOLOCK hint reads cumulative_SaleFact2 without taking shared locks, so totals
            ' can include rows from transactions that have not yet committed.
            SqlCumulative.SelectCommand.CommandText = SqlText
            ' Fill opens and closes the connection itself when it is closed. It names the
            ' DataTable columns after the SQL aliases, and those aliases become the grid captions
            ' that grdcumulativeSetFormat and the column picker match on.
            SqlCumulative.Fill(Ds, "cumulative_SaleFact")
            ' The grid is bound through DataSource plus DataMember so that it points at the named
            ' table. Every later reload repeats these two assignments against the new Ds.
            grdcumulative.DataSource = Ds
            grdcumulative.DataMember = "cumulative_SaleFact"
            ' RetrieveStructure rebuilds the grid columns from the freshly filled table.
            ' grdcumulativeSetFormat can only find columns by index and caption after this call.
            grdcumulative.RetrieveStructure()
            Me.grdcumulativeSetFormat()

            ' These two scalar commands share the adapter's connection. Unlike Fill, ExecuteScalar
            ' needs an already open connection, which is why each one is wrapped in an explicit
            ' Open and Close below.
            Dim CmdLastUpdateDate As SqlClient.SqlCommand
            Dim CmdLastUpdateTime As SqlClient.SqlCommand
            CmdLastUpdateDate = New SqlClient.SqlCommand
            CmdLastUpdateTime = New SqlClient.SqlCommand
            CmdLastUpdateDate.Connection = SqlCumulative.SelectCommand.Connection
            CmdLastUpdateTime.Connection = SqlCumulative.SelectCommand.Connection
            CmdLastUpdateDate.CommandType = CommandType.Text
            CmdLastUpdateTime.CommandType = CommandType.Text
            CmdLastUpdateDate.CommandText = "Select Calcdate From cumulative_SaleFact_RunInfo"
            CmdLastUpdateTime.CommandText = "Select CalcTime From cumulative_SaleFact_RunInfo"

            Dim LastUpdateDate As String
            Dim LastUpdateTime As String
            CmdLastUpdateDate.Connection.Open()
            ' ExecuteScalar returns the first column of the first row. With no rows it returns
            ' Nothing, which CStr passes through and which then concatenates as empty text in the
            ' label. A database NULL makes CStr throw, and the Catch block handles it.
            LastUpdateDate = CStr(CmdLastUpdateDate.ExecuteScalar())
            CmdLastUpdateDate.Connection.Close()
            CmdLastUpdateTime.Connection.Open()
            LastUpdateTime = CStr(CmdLastUpdateTime.ExecuteScalar())
            CmdLastUpdateTime.Connection.Close()
            ' chkPercent starts disabled because the percentage code only knows how to skip the
            ' text columns of the rdoProduct and rdoCompany layouts. Those two handlers are the
            ' only places that enable it.
            chkPercent.Enabled = False
            ' The label joins the stored calculation date and time with a separator. Both values
            ' are shown exactly as the database returns them, without reformatting.
            Label3.Text = "تاريخ و ساعت آخرين بروز رساني : " & LastUpdateDate & " - " & LastUpdateTime
        Catch ex As Exception
            ' Covers a failure between an Open and its Close in the scalar reads. Closing a
            ' connection that is already closed has no effect, so this is harmless when the
            ' failure came from Fill.
            SqlCumulative.SelectCommand.Connection.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Restores the three measure checkboxes from HKCU\SOFTWARE\PAPNETCOLUMN. The subkey is created
    ''' first so that the writable OpenSubKey that follows finds it even on a first run.
    ''' CreateSubKey simply opens the key when it already exists, and the returned key is closed at
    ''' once. Any registry failure is only shown, and the checkboxes keep their designer defaults.
    ''' </summary>
    Sub SettingRegisteryForOpen()
        Try


            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE", True)
            regKey.CreateSubKey("PAPNETCOLUMN").Close()
            regKey.Close()
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\PAPNETCOLUMN", True)
            ' A stored 1 or a missing value checks the box, so a first run shows every measure
            ' group. Any other value, such as the 2 written on close, unchecks it. The
            ' non-short-circuit Or evaluates both sides, and a missing value still reaches the
            ' checked branch through the Is Nothing test.
            If regKey.GetValue("chkRial") = 1 Or regKey.GetValue("chkRial") Is Nothing Then
                chkRial.Checked = True
            Else
                chkRial.Checked = False
            End If

            If regKey.GetValue("chkTedad") = 1 Or regKey.GetValue("chkTedad") Is Nothing Then
                chkTedad.Checked = True
            Else
                chkTedad.Checked = False
            End If

            If regKey.GetValue("chkVazn") = 1 Or regKey.GetValue("chkVazn") Is Nothing Then
                chkVazn.Checked = True
            Else
                chkVazn.Checked = False
            End If

            regKey.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Saves the three measure checkboxes as 1 for checked and 2 for unchecked, the values
    ''' SettingRegisteryForOpen reads back. It relies on the subkey created during load. If
    ''' OpenSubKey returns Nothing, the first SetValue throws, the message is shown and nothing is
    ''' saved.
    ''' </summary>
    Sub SettingRegisteryForClose()
        Try

            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\PAPNETCOLUMN", True)
            If chkRial.Checked Then
                regKey.SetValue("chkRial", 1)
            Else
                regKey.SetValue("chkRial", 2)
            End If

            If chkTedad.Checked Then
                regKey.SetValue("chkTedad", 1)
            Else
                regKey.SetValue("chkTedad", 2)
            End If

            If chkVazn.Checked Then
                regKey.SetValue("chkVazn", 1)
            Else
                regKey.SetValue("chkVazn", 2)
            End If

            regKey.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Reapplies the grid layout after every rebind, because RetrieveStructure replaces the
    ''' previous columns. Resetting ChkFreez and chkPercent raises their CheckedChanged handlers
    ''' only when they were checked. chkPercent's handler then calls btnRefresh, which rebinds and
    ''' calls this method again. By then both boxes are already unchecked, so the chain stops after
    ''' one extra reload.
    ''' </summary>
    Sub grdcumulativeSetFormat()
        Try
            ' Sizing runs before the measure formats are applied. ChkFreez's handler, and
            ' chkPercent's when it is unchecked, size the columns again.
            grdcumulative.AutoSizeColumns()
            ChkFreez.Checked = False
            chkPercent.Checked = False
            grdcumulative.GroupByBoxInfoText = "براي گروهي كردن اطلاعات مي توانيد يك ستون را به اين نقطه بكشيد"
            ' A fixed row height of 27 applies to the root table of every layout, including the
            ' invoice and stock lists.
            grdcumulative.RootTable.RowHeight = 27
            ' Groups are added only on the first call, guarded by the shared
            ' CumulativeFirstInitialize flag set a few lines below. In the startup layout, columns
            ' 1 and 2 are the CompanyName and CityName aliases, and only the outer group is
            ' expanded. Later calls add no groups from here, so any other grouping comes from the
            ' user dragging columns or from the rdoCProduct branch in btnRefresh.
            If Not CumulativeFirstInitialize Then
                grdcumulative.RootTable.Groups.Add(New GridEXGroup(grdcumulative.RootTable.Columns(1), SortOrder.Ascending))
                grdcumulative.RootTable.Groups.Add(New GridEXGroup(grdcumulative.RootTable.Columns(2), SortOrder.Ascending))
                grdcumulative.RootTable.Groups(0).Expand()
            End If
            grdcumulative.GroupIndent = 10
            ' Setting the flag here, after the first grouping, is what lets
            ' rdoProductCompany_CheckedChanged start reloading. Before this point that handler
            ' does nothing.
            CumulativeFirstInitialize = True
            grdcumulative.RootTable.GroupRowFormatStyle.FontBold = TriState.True
            ' Grouped columns are hidden from the detail rows, so their values appear only in the
            ' group headers.
            grdcumulative.HideColumnsWhenGrouped = InheritableBoolean.True

            ' The loop starts at 1, so column 0 never gets number formatting or a sum even when it
            ' is numeric. A column counts as a measure when its caption starts with one of the
            ' four literal prefixes. The first three match the sum aliases built in the queries
            ' and the fourth matches the stock alias in the product layouts. Renaming an alias in
            ' any query therefore also changes whether it is formatted here, and any other caption
            ' sharing a prefix, such as an invoice-layout caption, is caught as well.
            For i As Integer = 1 To grdcumulative.RootTable.Columns.Count - 1
                If grdcumulative.RootTable.Columns(i).Caption.StartsWith("تعدا") Or _
                 grdcumulative.RootTable.Columns(i).Caption.StartsWith("ريال") Or _
                 grdcumulative.RootTable.Columns(i).Caption.StartsWith("وزن") Or _
                 grdcumulative.RootTable.Columns(i).Caption.StartsWith("موجودي") Then
                    ' The format "#,##0.###" groups thousands and shows up to three decimals
                    ' without trailing zeros. For example, 1234567.5 displays as 1,234,567.5, 42
                    ' as 42, and 0.12345 as 0.123.
                    grdcumulative.RootTable.Columns(i).FormatString = "#,##0.###"
                    grdcumulative.RootTable.Columns(i).TextAlignment = TextAlignment.Far
                    ' Sum is what the group header rows and the total row show for these columns.
                    grdcumulative.RootTable.Columns(i).AggregateFunction = AggregateFunction.Sum
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the query for whichever layout radio is checked, using the current measure
    ''' checkboxes, and reloads the grid. chkPercent's handler also calls this method through
    ''' PerformClick to bring back raw figures. Branches that only set CommandText rely on the
    ''' common fill at the end of the Try block.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            Dim SqlText As String
            ' The connection string changes only for the two company ids compared here; any other
            ' selection keeps the current connection. The data source part is read through
            ' CProfile from PAP.INI in the application folder, section CumulativeServerInfo, under
            ' the key given as the first argument to Item.
            If cboCompany.SelectedValue = 2.101 Then
                SqlCumulative.SelectCommand.Connection.ConnectionString = "workstation id=192.168.10.201 ;packet size=4096;user id=reportuser;data" & _
                " source=""" & New CProfile(AppPath & "PAP.INI", "CumulativeServerInfo").Item("ISS", "192.168.10.201") & """;persist security info=True;initial catalog=ISS;password=<password>"
            ElseIf cboCompany.SelectedValue = 1.101 Then
                SqlCumulative.SelectCommand.Connection.ConnectionString = "workstation id=192.168.1.201 ;packet size=4096;user id=reportuser;data so" & _
                "urce=""" & New CProfile(AppPath & "PAP.INI", "CumulativeServerInfo").Item("SaleMIS", "192.168.1.201") & """;persist security info=True;initial catalog=SaleMIS;password=<password>"
            End If
            ' This text matches the startup query's column order but groups and sorts by PtypeDesc
            ' first. Rows therefore arrive ordered by product group, then company, then branch.
            If rdoProductCompany.Checked Then
                SqlText = "Select PtypeDesc As [گروه كالا], CompanyName As [شركت],CityName As [شعبه]"
                If chkTedad.Checked Then
                    SqlText &= ", sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" & _
                    ", sum(OAmount_Current0) as [تعداد-ماه جاري-O]" & _
                    ", sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" & _
                    ", sum(OAmount_Current1) as [تعداد-ماه جاري-F]"
                End If
                If chkRial.Checked Then
                    SqlText &= ", sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" & _
                    ", sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" & _
                    ", sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" & _
                    ", sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]"
                End If
                If chkVazn.Checked Then
                    SqlText &= ", sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" & _
                    ", sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" & _
                    ", sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" & _
                    ", sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" & _
                    ", sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" & _
                    ", sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" & _
                    ", sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" & _
                    ", sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F] "
                End If

                ' The same pivot appears in the load, refresh, radio and column-picker paths. A
                ' change to a measure, a typeCode split or a caption has to be repeated in every
                ' copy to keep the layouts consistent with each other and with the caption
                ' prefixes in grdcumulativeSetFormat.
                SqlText &= "From ( Select CompanyName , CityName,TypeName,PtypeDesc " & _
                ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" & _
                ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" & _
                ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" & _
                ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" & _
                ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" & _
                ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" & _
                ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" & _
                ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" & _
                ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" & _
                ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" & _
                ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" & _
                ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1  from cumulative_SaleFact2 with(Nolock))   as T Group By PtypeDesc,CompanyName , CityName order by PtypeDesc,CompanyName , CityName"

                SqlCumulative.SelectCommand.CommandText = SqlText

            ElseIf rdocompanyProduct.Checked Then
                ' Only the order of the three text columns differs from the rdoProductCompany
                ' branch. The GROUP BY and ORDER BY clauses are identical, so rows still come
                ' sorted by PtypeDesc first.
                SqlText = "Select CompanyName As [شركت],CityName As [شعبه],PtypeDesc As [گروه كالا]"
                If chkTedad.Checked Then
                    SqlText &= ", sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" & _
                    ", sum(OAmount_Current0) as [تعداد-ماه جاري-O]" & _
                    ", sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" & _
                    ", sum(OAmount_Current1) as [تعداد-ماه جاري-F]"
                End If
                If chkRial.Checked Then
                    SqlText &= ", sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" & _
                    ", sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" & _
                    ", sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" & _
                    ", sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]"
                End If
                If chkVazn.Checked Then
                    SqlText &= ", sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" & _
                    ", sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" & _
                    ", sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" & _
                    ", sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" & _
                    ", sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" & _
                    ", sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" & _
                    ", sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" & _
                    ", sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F] "
                End If

                SqlText &= "From ( Select CompanyName , CityName,TypeName,PtypeDesc " & _
                ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" & _
                ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" & _
                ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" & _
                ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" & _
                ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" & _
                ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" & _
                ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" & _
                ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" & _
                ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" & _
                ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" & _
                ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" & _
                ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1  from cumulative_SaleFact2 with(Nolock))   as T Group By PtypeDesc,CompanyName , CityName order by PtypeDesc,CompanyName , CityName"
                SqlCumulative.SelectCommand.CommandText = SqlText

            ElseIf rdoProduct.Checked Then
                ' Per product group: PtypeDesc is the single text column, so column 0 is the only
                ' one skipped by formatting and by chkPercent, which starts at index 1 for this
                ' layout.
                SqlText = "Select PtypeDesc As [گروه كالا]"
                If chkTedad.Checked Then
                    SqlText &= ", sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" & _
                    ", sum(OAmount_Current0) as [تعداد-ماه جاري-O]" & _
                    ", sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" & _
                    ", sum(OAmount_Current1) as [تعداد-ماه جاري-F]"
                End If
                If chkRial.Checked Then
                    SqlText &= ", sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" & _
                    ", sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" & _
                    ", sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" & _
                    ", sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]"
                End If
                If chkVazn.Checked Then
                    SqlText &= ", sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" & _
                    ", sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" & _
                    ", sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" & _
                    ", sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" & _
                    ", sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" & _
                    ", sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" & _
                    ", sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" & _
                    ", sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F] "
                End If

                ' This derived table leaves out CompanyName because the outer query groups only by
                ' PtypeDesc. CityName is still selected but not used by the outer query.
                SqlText &= "From ( Select CityName,TypeName,PtypeDesc " & _
                ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" & _
                ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" & _
                ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" & _
                ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" & _
                ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" & _
                ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" & _
                ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" & _
                ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" & _
                ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" & _
                ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" & _
                ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" & _
                ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1  from cumulative_SaleFact2 with(Nolock))   as T Group By PtypeDesc order by PtypeDesc"
                SqlCumulative.SelectCommand.CommandText = SqlText
            ElseIf rdoCompany.Checked Then
                ' Per company and branch: two text columns come first, which is why chkPercent
                ' starts at column 2 when rdoCompany is checked.
                SqlText = "Select CompanyName As [شركت],CityName As [شعبه]"
                If chkTedad.Checked Then
                    SqlText &= ", sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" & _
                    ", sum(OAmount_Current0) as [تعداد-ماه جاري-O]" & _
                    ", sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" & _
                    ", sum(OAmount_Current1) as [تعداد-ماه جاري-F]"
                End If
                If chkRial.Checked Then
                    SqlText &= ", sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" & _
                    ", sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" & _
                    ", sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" & _
                    ", sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]"
                End If
                If chkVazn.Checked Then
                    SqlText &= ", sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" & _
                    ", sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" & _
                    ",sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" & _
                    ", sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" & _
                    ", sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" & _
                    ", sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" & _
                    ", sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" & _
                    ", sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F] "
                End If

                SqlText &= "From ( Select CompanyName , CityName,TypeName,PtypeDesc " & _
                ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" & _
                ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" & _
                ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" & _
                ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" & _
                ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" & _
                ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" & _
                ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" & _
                ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" & _
                ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" & _
                ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" & _
                ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" & _
                ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1  from cumulative_SaleFact2 with(Nolock))   as T Group By CompanyName , CityName " & _
                "order by CompanyName , CityName"

                SqlCumulative.SelectCommand.CommandText = SqlText


            ElseIf rdoSalCompany.Checked Then
                ' The invoice layouts read cumulative_InvoiceInfo rows as stored, without grouping
                ' or the measure checkboxes. rdoSalCompany and RdoCompanySal differ only in column
                ' order and sort keys.
                SqlText = "Select OrderDate [سال-ماه],CompanyName As [شركت] , CityName [شعبه],InvoiceCount [تعداد فاكتور],Customer_InvoiceCount as [مشتريان] ,Avg_Of_InvoiceRow [ميانگين تعداد رديف فاكتورها],Avg_Of_Ptype_InvoiceRow as [ميانگين گروه كالا در رديف فاكتور] " & _
                " from cumulative_InvoiceInfo with(Nolock) Order by OrderDate,CityName"
                SqlCumulative.SelectCommand.CommandText = SqlText

            ElseIf RdoCompanySal.Checked Then
                SqlText = "Select CompanyName As [شركت] , CityName [شعبه],OrderDate [سال-ماه],InvoiceCount [تعداد فاكتور],Customer_InvoiceCount as [مشتريان] ,Avg_Of_InvoiceRow [ميانگين تعداد رديف فاكتورها],Avg_Of_Ptype_InvoiceRow as [ميانگين گروه كالا در رديف فاكتور] " & _
                " from cumulative_InvoiceInfo with(Nolock) Order by CityName,OrderDate"
                SqlCumulative.SelectCommand.CommandText = SqlText

            ElseIf rdoPCompany.Checked Then
                Dim SqlText2 As String
                ' The stock layouts sort by ProductCode converted to bigint, so codes order
                ' numerically (9 before 10) rather than as text. A code that is not a whole number
                ' makes the conversion, and so the fill, fail into the Catch block.
                SqlText2 = "Select  ProductCode  [كد كالا],ProductName [نام كالا],CompanyName As [شركت],CityName [شعبه],Mjd [موجودي] from cumulative_ProductMjd with(Nolock) Order by convert(bigint,ProductCode),CityName"
                SqlCumulative.SelectCommand.CommandText = SqlText2
                Ds.Tables("cumulative_SaleFact").Dispose()
                Ds = New DataSet
                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                grdcumulative.RetrieveStructure()
                Me.grdcumulativeSetFormat()
            ElseIf rdoCProduct.Checked Then
                Dim SqlText1 As String
                SqlText1 = "Select CompanyName As [شركت], CityName [شعبه],ProductCode [كد كالا],ProductName [نام كالا],Mjd [موجودي] from cumulative_ProductMjd with(Nolock) Order by CityName,convert(bigint,ProductCode)"
                SqlCumulative.SelectCommand.CommandText = SqlText1
                Ds.Tables("cumulative_SaleFact").Dispose()
                Ds = New DataSet
                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                grdcumulative.RetrieveStructure()
                Me.grdcumulativeSetFormat()
                ' The product name column is widened and the grid is grouped by the company and
                ' branch columns. These columns are looked up by their alias captions, so those
                ' names must match the SELECT above exactly.
                grdcumulative.RootTable.Columns("نام كالا").Width = 350
                grdcumulative.RootTable.Groups.Add(New GridEXGroup(grdcumulative.RootTable.Columns("شركت"), SortOrder.Ascending))
                grdcumulative.RootTable.Groups.Add(New GridEXGroup(grdcumulative.RootTable.Columns("شعبه"), SortOrder.Ascending))

            Else
                ' Shown when no layout radio is checked. Execution then continues to the common
                ' fill below.
                MessageBox.Show("لطفا يكي از گزينه ها را انتخاب نماييد")
            End If

            ' Common tail: a fresh DataSet is filled from the CommandText left by the branch, then
            ' rebound and reformatted. Because grdcumulativeSetFormat clears chkPercent and
            ' ChkFreez, a refresh always ends on raw, unfrozen values.
            Ds.Dispose()
            Ds = New DataSet
            SqlCumulative.Fill(Ds, "cumulative_SaleFact")
            grdcumulative.DataSource = Ds
            grdcumulative.DataMember = "cumulative_SaleFact"
            grdcumulative.RetrieveStructure()
            Me.grdcumulativeSetFormat()


        Catch ex As Exception
            ' Any SQL or binding error is only shown. The grid keeps whatever it was last
            ' successfully bound to, or the partly reset state if the failure came after Ds was
            ' replaced.
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Fires both when the radio becomes selected and when it is cleared, and only selection
    ''' reloads. The CumulativeFirstInitialize test keeps it from querying before
    ''' grdcumulativeSetFormat has run once during load.
    ''' </summary>
    Private Sub rdoProductCompany_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoProductCompany.CheckedChanged

        Try
            If rdoProductCompany.Checked And CumulativeFirstInitialize Then
                Dim SqlText As String
                SqlText = "Select PtypeDesc As [گروه كالا], CompanyName as [شركت],CityName As [شعبه] "
                If chkTedad.Checked Then
                    SqlText &= ", sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" & _
                    ", sum(OAmount_Current0) as [تعداد-ماه جاري-O]" & _
                    ", sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" & _
                    ", sum(OAmount_Current1) as [تعداد-ماه جاري-F]"
                End If
                If chkRial.Checked Then
                    SqlText &= ", sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" & _
                    ", sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" & _
                    ", sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" & _
                    ", sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]"
                End If
                If chkVazn.Checked Then
                    SqlText &= ", sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" & _
                    ", sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" & _
                    ", sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" & _
                    ", sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" & _
                    ", sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" & _
                    ", sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" & _
                    ", sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" & _
                    ", sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F] "
                End If

                SqlText &= "From ( Select CompanyName , CityName,TypeName,PtypeDesc " & _
                ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" & _
                ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" & _
                ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" & _
                ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" & _
                ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" & _
                ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" & _
                ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" & _
                ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" & _
                ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" & _
                ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" & _
                ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" & _
                ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1  from cumulative_SaleFact2 with(Nolock))   as T Group By PtypeDesc, CompanyName ,CityName order by PtypeDesc, CompanyName ,CityName"
                SqlCumulative.SelectCommand.CommandText = SqlText
                ' The old DataSet is disposed and replaced rather than cleared. The grid is
                ' pointed at the new one right after the fill, so both always refer to the same
                ' table.
                Ds.Dispose()
                Ds = New DataSet
                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                ' Rebuilding the structure here drops any user grouping or column widths from the
                ' previous layout before grdcumulativeSetFormat reapplies its formats.
                grdcumulative.RetrieveStructure()
                Me.grdcumulativeSetFormat()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the rdoProductCompany handler, this one has no CumulativeFirstInitialize test. It
    ''' reloads whenever its radio becomes checked.
    ''' </summary>
    Private Sub rdocompanyProduct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdocompanyProduct.CheckedChanged
        Try
            If rdocompanyProduct.Checked Then
                Dim SqlText As String
                SqlText = "Select CompanyName As [شركت],CityName As [شعبه],PtypeDesc As [گروه كالا]"
                If chkTedad.Checked Then
                    SqlText &= ", sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" & _
                    ", sum(OAmount_Current0) as [تعداد-ماه جاري-O]" & _
                    ", sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" & _
                    ", sum(OAmount_Current1) as [تعداد-ماه جاري-F]"
                End If
                If chkRial.Checked Then
                    SqlText &= ", sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" & _
                    ", sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" & _
                    ", sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" & _
                    ", sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]"
                End If
                If chkVazn.Checked Then
                    SqlText &= ", sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" & _
                    ", sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" & _
                    ", sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" & _
                    ", sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" & _
                    ", sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" & _
                    ", sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" & _
                    ", sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" & _
                    ", sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F] "
                End If

                SqlText &= "From ( Select CompanyName , CityName,TypeName,PtypeDesc " & _
                ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" & _
                ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" & _
                ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" & _
                ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" & _
                ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" & _
                ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" & _
                ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" & _
                ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" & _
                ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" & _
                ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" & _
                ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" & _
                ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1  from cumulative_SaleFact2 with(Nolock))   as T Group By PtypeDesc,CompanyName , CityName order by PtypeDesc,CompanyName , CityName"
                SqlCumulative.SelectCommand.CommandText = SqlText
                Ds.Tables("cumulative_SaleFact").Dispose()
                Ds = New DataSet
                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                grdcumulative.RetrieveStructure()
                Me.grdcumulativeSetFormat()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing chkPercent first means that, if it was checked, its handler reloads raw values
    ''' through btnRefresh before this handler builds its own query. The Else branch disables the
    ''' box again when this radio loses its check.
    ''' </summary>
    Private Sub rdoProduct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoProduct.CheckedChanged
        Try
            chkPercent.Checked = False
            If rdoProduct.Checked Then
                Dim SqlText As String
                SqlText = "Select PtypeDesc As [گروه كالا]"
                If chkTedad.Checked Then
                    SqlText &= ", sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" & _
                    ", sum(OAmount_Current0) as [تعداد-ماه جاري-O]" & _
                    ", sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" & _
                    ", sum(OAmount_Current1) as [تعداد-ماه جاري-F]"
                End If
                If chkRial.Checked Then
                    SqlText &= ", sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" & _
                    ", sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" & _
                    ", sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" & _
                    ", sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]"
                End If
                If chkVazn.Checked Then
                    SqlText &= ", sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" & _
                    ", sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" & _
                    ", sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" & _
                    ", sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" & _
                    ", sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" & _
                    ", sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" & _
                    ", sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" & _
                    ", sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F] "
                End If

                SqlText &= "From ( Select CityName,TypeName,PtypeDesc " & _
                ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" & _
                ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" & _
                ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" & _
                ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" & _
                ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" & _
                ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" & _
                ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" & _
                ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" & _
                ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" & _
                ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" & _
                ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" & _
                ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1  from cumulative_SaleFact2 with(Nolock))   as T Group By PtypeDesc order by PtypeDesc"
                SqlCumulative.SelectCommand.CommandText = SqlText
                ' The previous DataSet is disposed and a new one takes its place, matching the
                ' pattern used by every other reload path.
                Ds.Dispose()
                Ds = New DataSet
                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                grdcumulative.RetrieveStructure()
                ' The total row adds a footer that shows the Sum aggregates set in
                ' grdcumulativeSetFormat. Outside chkPercent, nothing in this form sets it back
                ' off, so it stays on for later layouts too.
                grdcumulative.TotalRow = InheritableBoolean.True
                Me.grdcumulativeSetFormat()
                ' chkPercent is offered only here and under rdoCompany, the two layouts whose
                ' leading text columns its start index accounts for.
                chkPercent.Enabled = True
            Else
                chkPercent.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Same flow as rdoProduct_CheckedChanged, but for the per-company-and-branch summary with two
    ''' leading text columns.
    ''' </summary>
    Private Sub rdoCompany_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCompany.CheckedChanged

        Try

            chkPercent.Checked = False
            If rdoCompany.Checked Then
                Dim SqlText As String
                SqlText = "Select  CompanyName As [شركت],CityName As [شعبه]"
                If chkTedad.Checked Then
                    SqlText &= ", sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" & _
                    ", sum(OAmount_Current0) as [تعداد-ماه جاري-O]" & _
                    ", sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" & _
                    ", sum(OAmount_Current1) as [تعداد-ماه جاري-F]"
                End If
                If chkRial.Checked Then
                    SqlText &= ", sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" & _
                    ", sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" & _
                    ", sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" & _
                    ", sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]"
                End If
                If chkVazn.Checked Then
                    SqlText &= ", sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" & _
                    ", sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" & _
                    ", sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" & _
                    ", sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" & _
                    ", sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" & _
                    ", sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" & _
                    ", sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" & _
                    ", sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F] "
                End If

                SqlText &= "From ( Select CompanyName , CityName,TypeName,PtypeDesc " & _
                ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" & _
                ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" & _
                ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" & _
                ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" & _
                ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" & _
                ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" & _
                ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" & _
                ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" & _
                ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" & _
                ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" & _
                ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" & _
                ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" & _
                ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" & _
                ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1  from cumulative_SaleFact2 with(Nolock))   as T Group By CompanyName , CityName order by CompanyName , CityName"
                SqlCumulative.SelectCommand.CommandText = SqlText
                Ds.Dispose()
                Ds = New DataSet
                ' ClearStructure drops the grid's previous column and group layout before the new
                ' table is bound, so nothing from the earlier layout carries over into
                ' RetrieveStructure.
                grdcumulative.ClearStructure()

                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                grdcumulative.RetrieveStructure()
                ' Turned on before formatting so that the Sum aggregates set in
                ' grdcumulativeSetFormat appear in the footer straight away.
                grdcumulative.TotalRow = InheritableBoolean.True
                Me.grdcumulativeSetFormat()
                chkPercent.Enabled = True
            Else
                chkPercent.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the grid in landscape through a maximized preview dialog. Each click builds a new
    ''' print document and a new dialog, so no print state is kept between clicks.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try


            Dim gridPrintDocument As GridEXPrintDocument
            gridPrintDocument = New GridEXPrintDocument

            Dim PrintPreviewDialog1 As New PrintPreviewDialog

            PrintPreviewDialog1.WindowState = FormWindowState.Maximized

            gridPrintDocument.DefaultPageSettings.Landscape = True
            ' The print document renders grdcumulative directly, so the output follows the grid's
            ' current binding and layout.
            gridPrintDocument.GridEX = grdcumulative

            ' Controls(1).Controls(2) and Controls(0) index into the preview dialog's built-in
            ' child controls by position. These lines relabel two of its toolbar items and depend
            ' on that internal order.
            ' Mono's dialog holds its toolbar first; it is put second, where .NET has it.
            PrintPreviewDialog1.Controls.SetChildIndex(PrintPreviewDialog1.Controls.OfType(Of ToolBar).First(), 1)
            PrintPreviewDialog1.Controls(1).Controls(2).Text = "خروج"
            PrintPreviewDialog1.Controls(1).Controls(2).ForeColor = Color.Blue
            PrintPreviewDialog1.Controls(1).Controls(0).Text = "صفحه"
            PrintPreviewDialog1.Controls(1).Controls(0).ForeColor = Color.Blue

            ' The document is assigned only after the toolbar items are relabelled. ShowDialog
            ' blocks until the preview is closed.
            PrintPreviewDialog1.Document = gridPrintDocument

            PrintPreviewDialog1.ShowDialog()
        Catch ex As System.Exception
            ' Errors here use MsgBox rather than MessageBox, but either way they only show the
            ' message text.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The success message appears only when ExportXLS returns True. A cancelled save dialog or an
    ''' error returns False, and nothing more is shown here.
    ''' </summary>
    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        If Me.ExportXLS = True Then MsgBox("عمليات با موفقيت به اتمام رسيد", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "هشدار")
    End Sub
    ''' <summary>
    ''' Writes the bound table as tab-separated UTF-16 text under an .xls name: the header captions
    ''' first, then one line per row of the table's DefaultView in its current order. Values are
    ''' written with ToString, so the grid's number format strings do not apply to the file.
    ''' </summary>
    Private Function ExportXLS() As Boolean

        Try
            Dim column As DataColumn
            ' Set to False first, so every early exit, including a cancelled dialog, reports
            ' failure to btnExcel_Click.
            ExportXLS = False
            Dim SaveFile As New SaveFileDialog
            SaveFile.Filter = "xls files (*.xls)|*.xls"
            SaveFile.ShowDialog()

            ' Cancelling the dialog leaves FileName empty, which ends the export here without
            ' creating a file.
            If SaveFile.FileName.Trim = "" Then Exit Function

            ' False for append means an existing file is overwritten. Encoding.Unicode writes
            ' UTF-16 with a byte order mark, which keeps the non-Latin captions and values intact.
            ' The Using block closes the file even if writing throws.
            Using sw As New StreamWriter(SaveFile.FileName.Trim, False, System.Text.Encoding.Unicode)

            ' Header pass: one caption per DataTable column in table order, so it follows the SQL
            ' column order rather than any column reordering the user did in the grid.
            For i As Integer = 0 To Ds.Tables("cumulative_SaleFact").Columns.Count() - 1
                column = Ds.Tables("cumulative_SaleFact").Columns(i)
                ' A filled table has no PrintWidth, so every column gets its caption.
                If Ds.Tables("cumulative_SaleFact").Columns(column.ColumnName).ExtendedProperties("PrintWidth") Is Nothing OrElse Ds.Tables("cumulative_SaleFact").Columns(column.ColumnName).ExtendedProperties("PrintWidth") > 0 Then

                    ' ChrW(8235) is U+202B, right-to-left embedding, and is placed before every
                    ' field. vbTab is the tab delimiter, written after every field including the
                    ' last one.
                    sw.Write(ChrW(8235) & Ds.Tables("cumulative_SaleFact").Columns(i).Caption & vbTab)

                End If
            Next
            ' Ends the header line. Each row below is likewise ended with WriteLine after its
            ' trailing tab.
            sw.WriteLine()

            ' Rows come from the DefaultView of Tables(0), which is the same table as
            ' cumulative_SaleFact. The inner loop writes every column, so each line has as many
            ' fields as the header.
            For i As Integer = 0 To Ds.Tables(0).DefaultView.Count - 1
                For Each col As DataColumn In Ds.Tables(0).Columns
                    sw.Write(ChrW(8235) & Ds.Tables("cumulative_SaleFact").DefaultView(i)(col.ColumnName).ToString & vbTab)
                Next
                sw.WriteLine()
            Next

            End Using
            ' Reached only after the Using block has closed the file, so True means the file was
            ' fully written.
            ExportXLS = True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Lets the user choose which columns of the current layout to show. It gives frmColumn a SQL
    ''' text that yields one row per column, each with a selected flag of 1 and a caption. On OK it
    ''' rebuilds the query as a SELECT of ColumnString over a derived table that carries every
    ''' column of that layout. ColumnString is used there as the column list, so the captions in
    ''' these lists must equal the aliases inside the derived tables.
    ''' </summary>
    Private Sub btnColumn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnColumn.Click
        Try

            Dim frmColumn As frmColumn
            Dim SqlTextPart As String
            If rdoProductCompany.Checked Then
                ' The UNION ALL of constant selects yields one row per caption, in this order.
                ' Only the first SELECT needs aliases, because SQL Server takes result column
                ' names from the first query of a union. The list includes all sixteen measure
                ' captions whatever the measure checkboxes say.
                SqlTextPart = "Select Cast(1 As bit) As 'انتخاب', " & _
                " 'گروه كالا' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'شركت' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'شعبه' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
               " 'وزن خالص-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
              " 'وزن ناخالص-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص-ماه جاري-F' As 'عنوان ستون' "
            ElseIf rdocompanyProduct.Checked Then
                ' Same list as for rdoProductCompany, with the three text captions in this
                ' layout's column order.
                SqlTextPart = " Select Cast(1 As bit) As 'انتخاب', " & _
                " 'شركت' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'شعبه' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'گروه كالا' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
               " 'وزن خالص-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
              " 'وزن ناخالص-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص-ماه جاري-F' As 'عنوان ستون' "

            ElseIf rdoProduct.Checked Then
                ' Only one text caption is listed, matching the derived table for rdoProduct,
                ' which keeps PtypeDesc as its only grouping key.
                SqlTextPart = "Select Cast(1 As bit) As 'انتخاب', " & _
                " 'گروه كالا' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
               " 'وزن خالص-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
              " 'وزن ناخالص-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص-ماه جاري-F' As 'عنوان ستون' "
            ElseIf rdoCompany.Checked Then
                ' The company and branch captions lead, followed by the sixteen measures, matching
                ' the rdoCompany derived table.
                SqlTextPart = "Select Cast(1 As bit) As 'انتخاب', " & _
                " 'شركت' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'شعبه' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص ماه گذشته-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
               " 'وزن خالص-ماه جاري-O' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن ناخالص ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص ماه گذشته-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'تعداد-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'ريال-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
              " 'وزن ناخالص-ماه جاري-F' As 'عنوان ستون'" & _
                " Union All Select Cast(1 As bit) As 'انتخاب', " & _
                " 'وزن خالص-ماه جاري-F' As 'عنوان ستون' "

            ElseIf rdoSalCompany.Checked Then
                ' Here the first row names both columns and the later rows are unnamed. By the
                ' union naming rule this produces the same two columns as the sales lists.
                SqlTextPart = "Select Cast(1 As Bit) As 'انتخاب' , 'سال-ماه' As 'عنوان ستون'" & _
                 "Union All Select Cast(1 As Bit) As 'انتخاب' , 'شركت'" & _
                 " Union All  Select  Cast(1 As Bit) As 'انتخاب' ,'شعبه'" & _
                 " Union All Select Cast(1 As Bit) As 'انتخاب' ,'تعداد فاكتور'" & _
                 " Union All  Select Cast(1 As Bit) As 'انتخاب' ,'مشتريان' " & _
                 " Union All Select Cast(1 As Bit) As 'انتخاب' ,'ميانگين تعداد رديف فاكتورها'" & _
                 " Union All  Select Cast(1 As Bit) As 'انتخاب' ,'ميانگين گروه كالا در رديف فاكتور'"

            ElseIf RdoCompanySal.Checked Then
                SqlTextPart = "Select Cast(1 As Bit) As 'انتخاب' , 'سال-ماه'As 'عنوان ستون'" & _
                " Union All  Select Cast(1 As Bit) As 'انتخاب' ,'شركت'" & _
                 " Union All  Select Cast(1 As Bit) As 'انتخاب' ,'شعبه'" & _
                 " Union All  Select Cast(1 As Bit) As 'انتخاب' ,'تعداد فاكتور'" & _
                 "Union All  Select Cast(1 As Bit) As 'انتخاب' ,'مشتريان'" & _
                 "Union All  Select Cast(1 As Bit) As 'انتخاب' ,'ميانگين تعداد رديف فاكتورها'" & _
                 "Union All  Select Cast(1 As Bit) As 'انتخاب' ,'ميانگين گروه كالا در رديف فاكتور'  "

            ElseIf rdoPCompany.Checked Then
                ' In the stock lists the later rows alias their text column with the first
                ' column's name. The result still takes its names from the first SELECT, where the
                ' second column has a different name from the one used in the sales and invoice
                ' lists.
                SqlTextPart = "Select " & _
                "Cast(1 As Bit ) As [انتخاب], " & _
                "'شركت' As  [عنوان] " & _
                "Union All Select Cast(1 As Bit ) , " & _
                "'شعبه' As [انتخاب] " & _
                "Union All Select Cast(1 As Bit ) , " & _
                "'كد كالا' As [انتخاب] " & _
                "Union All Select Cast(1 As Bit ) , " & _
                "'نام كالا' As [انتخاب] " & _
                "Union All Select Cast(1 As Bit ) , " & _
                "'موجودي' As [انتخاب]"
            ElseIf rdoCProduct.Checked Then
                SqlTextPart = "Select" & _
               " Cast(1 As Bit ) As [انتخاب] , " & _
                "'كد كالا' As [عنوان] " & _
                "Union All Select Cast(1 As Bit ) , " & _
                "'نام كالا' As [انتخاب] " & _
                "Union All Select Cast(1 As Bit ) , " & _
                "'شركت' As [انتخاب] " & _
                "Union All Select Cast(1 As Bit ) , " & _
                "'شعبه' As [انتخاب] " & _
                "Union All Select Cast(1 As Bit ) , " & _
                "'موجودي' As [انتخاب] "
            Else
                ' With no layout selected, the method stops before frmColumn is opened and before
                ' any query is changed.
                MsgBox("لطفا يكي از گزينه ها را انتخاب نماييد")
                Exit Sub
            End If

            ' frmColumn receives the SQL text that produces the caption list, not the captions
            ' themselves.
            frmColumn = New frmColumn(SqlTextPart)

            ' Only OK rebuilds and reloads. Any other dialog result leaves the grid as it was.
            If frmColumn.ShowDialog() = DialogResult.OK Then
                If rdoProductCompany.Checked = True Then
                    ' The derived table P always contains all sixteen sums, independent of the
                    ' measure checkboxes, so any measure caption in ColumnString resolves. None of
                    ' these picker queries has an ORDER BY, so row order is whatever the server
                    ' returns.
                    SqlCumulative.SelectCommand.CommandText = "Select " & ColumnString & " From " _
                    & "(Select PtypeDesc As [گروه كالا], CompanyName as [شركت],CityName As [شعبه]" _
                    & ", sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" _
                    & ", sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" _
                    & ", sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" _
                    & ", sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" _
                    & ", sum(OAmount_Current0) as [تعداد-ماه جاري-O]" _
                    & ", sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" _
                    & ", sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" _
                    & ", sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" _
                    & ", sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" _
                    & ", sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" _
                    & ", sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" _
                    & ", sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" _
                    & ", sum(OAmount_Current1) as [تعداد-ماه جاري-F]" _
                    & ", sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]" _
                    & ", sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" _
                    & ", sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F] " _
                    & " From ( Select CompanyName , CityName,TypeName,PtypeDesc " _
                    & ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" _
                    & ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" _
                    & ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" _
                    & ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" _
                    & ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" _
                    & ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" _
                    & ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" _
                    & ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" _
                    & ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" _
                    & ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" _
                    & ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" _
                    & ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" _
                    & ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" _
                    & ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" _
                    & ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" _
                    & ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1 " _
                    & " from cumulative_SaleFact2 with(Nolock))  " _
                    & " as T Group By PtypeDesc,CompanyName , CityName ) As P "

                ElseIf rdocompanyProduct.Checked = True Then

                    ' Same pattern as above with this layout's text column order. GROUP BY lists
                    ' CompanyName, CityName and PtypeDesc, matching the three captions offered in
                    ' the list.
                    SqlCumulative.SelectCommand.CommandText = "Select " & ColumnString & " From " _
                    & "(Select CompanyName As [شركت] , CityName As [شعبه],PtypeDesc As [گروه كالا]" _
                    & ",sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" _
                    & ",sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" _
                    & ",sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" _
                    & ",sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" _
                    & ",sum(OAmount_Current0) as [تعداد-ماه جاري-O]" _
                    & ",sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" _
                    & ",sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" _
                    & ",sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" _
                    & ",sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" _
                    & ",sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" _
                    & ",sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" _
                    & ",sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" _
                    & ",sum(OAmount_Current1) as [تعداد-ماه جاري-F]" _
                    & ",sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]" _
                    & ",sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" _
                    & ",sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F]" _
                    & " From ( Select CompanyName , CityName,TypeName,PtypeDesc " _
                    & ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" _
                    & ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" _
                    & ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" _
                    & ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" _
                    & ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" _
                    & ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" _
                    & ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" _
                    & ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" _
                    & ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" _
                    & ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" _
                    & ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" _
                    & ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" _
                    & ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" _
                    & ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" _
                    & ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" _
                    & ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1" _
                    & " from cumulative_SaleFact2 with(Nolock))  " _
                    & "as T Group By CompanyName , CityName,PtypeDesc )As  P "

                ElseIf rdoProduct.Checked = True Then

                    ' P keeps only PtypeDesc among the grouping keys, so a company or branch
                    ' caption in ColumnString would fail to resolve. The list built for rdoProduct
                    ' does not offer those captions.
                    SqlCumulative.SelectCommand.CommandText = "Select " & ColumnString & " From " _
                    & "(Select PtypeDesc As [گروه كالا]" _
                    & ",sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" _
                    & ",sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" _
                    & ",sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" _
                    & ",sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" _
                    & ",sum(OAmount_Current0) as [تعداد-ماه جاري-O]" _
                    & ",sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" _
                    & ",sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" _
                    & ",sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" _
                    & ",sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" _
                    & ",sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" _
                    & ",sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" _
                    & ",sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" _
                    & ",sum(OAmount_Current1) as [تعداد-ماه جاري-F]" _
                    & ",sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]" _
                    & ",sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" _
                    & ",sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F]" _
                    & " From ( Select CompanyName , CityName,TypeName,PtypeDesc " _
                    & ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" _
                    & ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" _
                    & ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" _
                    & ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" _
                    & ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" _
                    & ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" _
                    & ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" _
                    & ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" _
                    & ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" _
                    & ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" _
                    & ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" _
                    & ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" _
                    & ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" _
                    & ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" _
                    & ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" _
                    & ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1" _
                    & " from cumulative_SaleFact2 with(Nolock))  " _
                    & "as T Group By PtypeDesc ) As p "

                ElseIf rdoCompany.Checked Then
                    ' Grouped by CompanyName and CityName, the two text captions offered in the
                    ' rdoCompany list.
                    SqlCumulative.SelectCommand.CommandText = "Select " & ColumnString & " From (Select CompanyName As [شركت] , CityName As [شعبه],sum(OAmount_Last0) as [تعداد-ماه گذشته-O]" _
                    & ",sum(NetPrice_OAmount_Last0) as [ريال-ماه گذشته-O]" _
                    & ",sum(GrassWeight_Last0) as [وزن ناخالص ماه گذشته-O]" _
                    & ",sum(NetWeight_Last0) as [وزن خالص ماه گذشته-O]" _
                    & ",sum(OAmount_Current0) as [تعداد-ماه جاري-O]" _
                    & ",sum(NetPrice_OAmount_Current0) as [ريال-ماه جاري-O]" _
                    & ",sum(GrassWeight_Current0) as [وزن ناخالص-ماه جاري-O]" _
                    & ",sum(NetWeight_Current0) as [وزن خالص-ماه جاري-O]" _
                    & ",sum(OAmount_Last1) as [تعداد-ماه گذشته-F]" _
                    & ",sum(NetPrice_OAmount_Last1) as [ريال-ماه گذشته-F]" _
                    & ",sum(GrassWeight_Last1) as [وزن ناخالص ماه گذشته-F]" _
                    & ",sum(NetWeight_Last1) as [وزن خالص ماه گذشته-F]" _
                    & ",sum(OAmount_Current1) as [تعداد-ماه جاري-F]" _
                    & ",sum(NetPrice_OAmount_Current1) as [ريال-ماه جاري-F]" _
                    & ",sum(GrassWeight_Current1) as [وزن ناخالص-ماه جاري-F]" _
                    & ",sum(NetWeight_Current1) as [وزن خالص-ماه جاري-F]" _
                    & " From ( Select CompanyName , CityName,TypeName,PtypeDesc " _
                    & ",case when typeCode = 0 then OAmount_Last Else 0 End as OAmount_Last0" _
                    & ",case when typeCode = 0 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last0" _
                    & ",case when typeCode = 0 then GrassWeight_Last Else 0 End as GrassWeight_Last0" _
                    & ",case when typeCode = 0 then NetWeight_Last Else 0 End as NetWeight_Last0" _
                    & ",case when typeCode = 0 then OAmount_Current Else 0 End as OAmount_Current0" _
                    & ",case when typeCode = 0 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current0" _
                    & ",case when typeCode = 0 then GrassWeight_Current Else 0 End as GrassWeight_Current0" _
                    & ",case when typeCode = 0 then NetWeight_Current Else 0 End as NetWeight_Current0" _
                    & ",case when typeCode = 1 then OAmount_Last Else 0 End as OAmount_Last1" _
                    & ",case when typeCode = 1 then NetPrice_OAmount_Last Else 0 End as NetPrice_OAmount_Last1" _
                    & ",case when typeCode = 1 then GrassWeight_Last Else 0 End as GrassWeight_Last1" _
                    & ",case when typeCode = 1 then NetWeight_Last Else 0 End as NetWeight_Last1" _
                    & ",case when typeCode = 1 then OAmount_Current Else 0 End as OAmount_Current1" _
                    & ",case when typeCode = 1 then NetPrice_OAmount_Current Else 0 End as NetPrice_OAmount_Current1" _
                    & ",case when typeCode = 1 then GrassWeight_Current Else 0 End as GrassWeight_Current1" _
                    & ",case when typeCode = 1 then NetWeight_Current Else 0 End as NetWeight_Current1 " _
                    & "from cumulative_SaleFact2 with(Nolock))  " _
                    & "as T Group By CompanyName , CityName ) As p "

                ElseIf rdoSalCompany.Checked Then
                    ' The invoice counts and averages are converted to varchar(100) here, so in
                    ' this path those columns arrive as text rather than numbers.
                    SqlCumulative.SelectCommand.CommandText = "Select " & ColumnString & " From " _
                    & "( Select OrderDate [سال-ماه],CompanyName As [شركت] , CityName [شعبه],Convert(Varchar(100),InvoiceCount) [تعداد فاكتور],Convert(Varchar(100),Customer_InvoiceCount) as [مشتريان] ,Convert(Varchar(100),Avg_Of_InvoiceRow) [ميانگين تعداد رديف فاكتورها],Convert(Varchar(100),Avg_Of_Ptype_InvoiceRow) as [ميانگين گروه كالا در رديف فاكتور]" _
                    & "  from cumulative_InvoiceInfo with(Nolock) ) As T"

                ElseIf RdoCompanySal.Checked Then
                    SqlCumulative.SelectCommand.CommandText = "Select " & ColumnString & " From " _
                    & "(Select CompanyName As [شركت] , CityName [شعبه],OrderDate [سال-ماه],Convert(Varchar(100),InvoiceCount) [تعداد فاكتور],Convert(Varchar(100),Customer_InvoiceCount) as [مشتريان] ,Convert(Varchar(100),Avg_Of_InvoiceRow) [ميانگين تعداد رديف فاكتورها],Convert(Varchar(100),Avg_Of_Ptype_InvoiceRow) as [ميانگين گروه كالا در رديف فاكتور]" _
                    & "  from cumulative_InvoiceInfo with(Nolock) )As T "

                ElseIf rdoPCompany.Checked Then
                    ' The stock derived tables have no sort key, unlike the stock layouts loaded
                    ' by their radios.
                    SqlCumulative.SelectCommand.CommandText = "Select " & ColumnString & " From " _
                    & "(Select  ProductCode  [كد كالا],ProductName [نام كالا],CompanyName As [شركت],CityName [شعبه],Mjd [موجودي]" _
                    & " from cumulative_ProductMjd with(Nolock)  ) As T "
                ElseIf rdoCProduct.Checked Then
                    SqlCumulative.SelectCommand.CommandText = "Select " & ColumnString & " From " _
                    & "(Select CompanyName As [شركت], CityName [شعبه],ProductCode [كد كالا],ProductName [نام كالا],Mjd [موجودي]" _
                    & " from cumulative_ProductMjd with(Nolock) ) As T"
                Else
                    ' Unreachable in practice, because the first chain above already exits when no
                    ' radio is checked.
                    MessageBox.Show("لطفا يكي از گزينه ها را انتخاب نماييد")

                End If

                ' Common fill for the picked columns. grdcumulativeSetFormat then clears
                ' chkPercent and ChkFreez as it does on any reload.
                Ds.Dispose()
                Ds = New DataSet
                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                grdcumulative.RetrieveStructure()
                Me.grdcumulativeSetFormat()
            Else

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Freezes column 0 so it stays in view while scrolling horizontally, and highlights it with a
    ''' light blue background and bold text. Unchecking removes all three. AutoSizeColumns runs
    ''' afterwards because bold text changes the width the column needs.
    ''' </summary>
    Private Sub ChkFreez_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkFreez.CheckedChanged
        If ChkFreez.Checked Then
            grdcumulative.FrozenColumns = 1
            grdcumulative.RootTable.Columns(0).CellStyle.BackColor = Color.FromArgb(225, 236, 252)
            grdcumulative.RootTable.Columns(0).CellStyle.FontBold = TriState.True
        Else
            grdcumulative.FrozenColumns = 0
            grdcumulative.RootTable.Columns(0).CellStyle.FontBold = TriState.False
            grdcumulative.RootTable.Columns(0).CellStyle.ResetBackColor()
        End If
        grdcumulative.AutoSizeColumns()
    End Sub

    ''' <summary>
    ''' Saves the checkbox states while the controls can still be read, then releases Ds.
    ''' </summary>
    Private Sub frmcumulative_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Me.SettingRegisteryForClose()
        Ds.Dispose()
    End Sub

    ''' <summary>
    ''' Invoice layout sorted by month, then branch. The numeric columns are converted to
    ''' varchar(100) here, while btnRefresh selects them unconverted, so the column types depend on
    ''' which path loaded the view.
    ''' </summary>
    Private Sub rdoSalCompany_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSalCompany.CheckedChanged
        Try
            If rdoSalCompany.Checked Then
                Dim SqlText As String
                SqlText = "Select OrderDate [سال-ماه],CompanyName As [شركت] , CityName [شعبه],Convert(Varchar(100),InvoiceCount) [تعداد فاكتور],Convert(Varchar(100),Customer_InvoiceCount) as [مشتريان] ,Convert(Varchar(100),Avg_Of_InvoiceRow) [ميانگين تعداد رديف فاكتورها],Convert(Varchar(100),Avg_Of_Ptype_InvoiceRow) as [ميانگين گروه كالا در رديف فاكتور]" & _
                "  from cumulative_InvoiceInfo with(Nolock) Order by OrderDate,CityName"
                SqlCumulative.SelectCommand.CommandText = SqlText
                Ds.Dispose()
                Ds = New DataSet
                ' Clears the previous grid layout so the invoice columns are not matched against
                ' the sales columns before RetrieveStructure runs.
                grdcumulative.ClearStructure()
                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                grdcumulative.RetrieveStructure()
                grdcumulativeSetFormat()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Invoice layout with company and branch first, sorted by branch then month. It uses the same
    ''' conversions and reload steps as rdoSalCompany_CheckedChanged.
    ''' </summary>
    Private Sub RdoCompanySal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoCompanySal.CheckedChanged
        Try
            If RdoCompanySal.Checked Then
                Dim SqlText As String
                SqlText = "Select CompanyName As [شركت] , CityName [شعبه],OrderDate [سال-ماه],Convert(Varchar(100),InvoiceCount) [تعداد فاكتور],Convert(Varchar(100),Customer_InvoiceCount) as [مشتريان] ,Convert(Varchar(100),Avg_Of_InvoiceRow) [ميانگين تعداد رديف فاكتورها],Convert(Varchar(100),Avg_Of_Ptype_InvoiceRow) as [ميانگين گروه كالا در رديف فاكتور]" & _
                "  from cumulative_InvoiceInfo with(Nolock) Order by CityName,OrderDate"
                SqlCumulative.SelectCommand.CommandText = SqlText
                Ds.Dispose()
                Ds = New DataSet
                grdcumulative.ClearStructure()
                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                grdcumulative.RetrieveStructure()
                grdcumulativeSetFormat()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub grdcumulative_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdcumulative.FormattingRow

    End Sub

    ''' <summary>
    ''' Loads stock rows from cumulative_ProductMjd, sorted by numeric product code and then branch.
    ''' The measure checkboxes do not apply, and clearing the radio does nothing because the Try
    ''' sits inside the Checked test.
    ''' </summary>
    Private Sub rdoPCompany_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPCompany.CheckedChanged
        If rdoPCompany.Checked Then
            Try

                Dim SqlText As String
                SqlText = "Select  ProductCode  [كد كالا],ProductName [نام كالا],CompanyName As [شركت],CityName [شعبه],Mjd [موجودي]" & _
                " from cumulative_ProductMjd with(Nolock) Order by convert(bigint,ProductCode),CityName"
                SqlCumulative.SelectCommand.CommandText = SqlText
                Ds.Tables("cumulative_SaleFact").Dispose()
                Ds = New DataSet
                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                grdcumulative.RetrieveStructure()
                grdcumulativeSetFormat()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Stock layout sorted by branch, then numeric product code.
    ''' </summary>
    Private Sub rdoCProduct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCProduct.CheckedChanged
        If rdoCProduct.Checked Then
            Try
                Dim SqlText As String
                SqlText = "Select CompanyName As [شركت], CityName [شعبه],ProductCode [كد كالا],ProductName [نام كالا],Mjd [موجودي]" & _
                " from cumulative_ProductMjd with(Nolock) Order by CityName,convert(bigint,ProductCode)"
                SqlCumulative.SelectCommand.CommandText = SqlText
                Ds.Tables("cumulative_SaleFact").Dispose()
                Ds = New DataSet
                SqlCumulative.Fill(Ds, "cumulative_SaleFact")
                grdcumulative.DataSource = Ds
                grdcumulative.DataMember = "cumulative_SaleFact"
                grdcumulative.RetrieveStructure()
                grdcumulativeSetFormat()
                ' The width is set after grdcumulativeSetFormat so that its AutoSizeColumns call
                ' does not override it. The column is found by its alias caption.
                grdcumulative.RootTable.Columns("نام كالا").Width = 350
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Converts each measure column in place into each row's share of the column total, in percent.
    ''' For a column holding 20, 30 and 50 the total is 100, so the values stay 20, 30 and 50. For
    ''' 1, 1 and 2 the total is 4, so they become 25, 25 and 50. Unchecking does not reverse this
    ''' arithmetic; it reloads raw data through btnRefresh.
    ''' </summary>
    Private Sub chkPercent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPercent.CheckedChanged

        If chkPercent.Checked Then
            Dim i, k As Integer
            Dim s As Decimal
            ' The footer row is off while values are rewritten and turned back on afterwards, when
            ' it then totals the converted percentages.
            grdcumulative.TotalRow = InheritableBoolean.False
            Dim min As Short
            ' Skips the leading text columns: index 0 under rdoProduct, and indexes 0 and 1 under
            ' rdoCompany. These are the only two layouts that enable this box.
            If rdoCompany.Checked = False Then min = 1 Else min = 2
            For i = min To grdcumulative.RootTable.Columns.Count - 1
                s = 0
                ' GetValue and SetValue work on the current row, so each column is walked twice
                ' from MoveFirst with MoveNext: once to total it and once to rewrite it.
                grdcumulative.MoveFirst()
                For k = 0 To grdcumulative.RowCount - 1
                    s = s + grdcumulative.GetValue(i)
                    grdcumulative.MoveNext()
                Next
                grdcumulative.MoveFirst()
                ' A zero total leaves the column's values untouched, which avoids a division by
                ' zero. The header image is still set for that column.
                If s <> 0 Then
                    For k = 0 To grdcumulative.RowCount - 1
                        ' Each cell becomes value × 100 / column total. A row holding 30 in a
                        ' column totalling 120 becomes 25.
                        grdcumulative.SetValue(i, (grdcumulative.GetValue(i) * 100) / s)
                        grdcumulative.MoveNext()
                    Next
                End If
                ' The image from PictureBox1 marks each processed column header as showing
                ' percentages. RetrieveStructure on the next reload rebuilds the columns without
                ' it.
                grdcumulative.RootTable.Columns(i).Image = PictureBox1.Image
            Next i

            grdcumulative.TotalRow = InheritableBoolean.True

        Else ' FALSE
            ' Unchecking reloads the current layout from the database, which restores the raw
            ' figures.
            btnRefresh.PerformClick()
        End If
        grdcumulative.AutoSizeColumns()
        ' Repaints the grid with the new values and widths.
        grdcumulative.Refresh()
    End Sub

End Class
