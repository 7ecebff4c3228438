Imports Microsoft.Win32

''' <summary>The national sales report, started as the program starts it, on the stand-in.</summary>
Public Class CumulativeTests
    Inherits DbTest
    ''' <summary>
    ''' Shared across instances, so the seed rows below go into the database once per run even
    ''' though xUnit builds a new instance of the class for every test.
    ''' </summary>
    Private Shared pLoaded As Boolean

    Public Sub New(ByVal aDb As StandIn)
        MyBase.New(aDb)
        If pLoaded Then Return
        pLoaded = True
        ' Two companies keyed 1.101 and 2.101; the tests pick them through
        ' cboCompany.SelectedValue, and the load test expects the combo to list exactly these two.
        aDb.Execute("INSERT INTO cumulative_Company VALUES (1.101, @p0); INSERT INTO cumulative_Company VALUES (2.101, @p1)", "شركت الف", "شركت ب")
        ' The fifth value of each row (100, 0, 200, 700) becomes the current-month count the
        ' percent test reads: the two rows for the first branch add to 100 + 0 = 100, so the
        ' per-branch sums are 100, 200 and 700 against a total of 1000.
        For Each r As Object() In {New Object() {"شركت الف", "تهران", "لبنيات", 0, 100, 1000000, 50},
                                   New Object() {"شركت الف", "تهران", "لبنيات", 1, 0, 100000, 5},
                                   New Object() {"شركت الف", "مشهد", "نوشابه", 0, 200, 2000000, 80},
                                   New Object() {"شركت ب", "تبريز", "لبنيات", 0, 700, 3000000, 0}}
            ' Each seven-value row is passed as @p0 to @p6, and the repeated parameters spread
            ' those seven values over the table's thirteen columns.
            aDb.Execute("INSERT INTO cumulative_SaleFact2 VALUES (@p0, @p1, @p2, @p2, @p3, @p4, @p4, @p5, @p5, @p6, @p6, @p6, @p6)", r)
        Next
        ' The saved run date and time, which the load test expects joined as "1405/09/24 - 08:30"
        ' in Label3.
        aDb.Execute("INSERT INTO cumulative_SaleFact_RunInfo VALUES (@p0, @p1)", "1405/09/24", "08:30")
        aDb.Execute("INSERT INTO cumulative_InvoiceInfo VALUES (@p0, @p1, @p2, 120, 80, 5.5, 3.2)", "1405-09", "شركت الف", "تهران")
        ' One stock row per company; the export test expects only the second company's row
        ' (product 9, stock 300) in the file.
        aDb.Execute("INSERT INTO cumulative_ProductMjd VALUES (@p0, @p1, @p2, @p3, 500); INSERT INTO cumulative_ProductMjd VALUES (@p4, @p5, @p6, @p7, 300)", "10", "شير", "شركت الف", "تهران", "9", "ماست", "شركت ب", "تبريز")
    End Sub

    ''' <summary>
    ''' Clears the first-initialize flag before each open, so every test starts the form with the
    ''' flag cleared, whatever an earlier test left; DoEvents lets the handlers queued by Show run
    ''' before the test inspects the form.
    ''' </summary>
    Private Shared Function Open() As ElmeLin.frmcumulative
        ElmeLin.CumulativeFirstInitialize = False
        Dim f As ElmeLin.frmcumulative = ElmeLin.OpenForm({"frmcumulative"})
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Captions come back in the root table's column order, which the tests compare as the report's
    ''' layout.
    ''' </summary>
    Private Shared Function Captions(ByVal f As ElmeLin.frmcumulative) As String()
        Return f.grdcumulative.RootTable.Columns.Select(Function(c) c.Caption).ToArray()
    End Function

    ''' <summary>
    ''' Locates the column by caption, then walks the grid from its first row, reading one value per
    ''' row for RowCount rows; values come in display order, so callers sort them before comparing.
    ''' </summary>
    Private Shared Function Column(ByVal f As ElmeLin.frmcumulative, ByVal aCaption As String) As Decimal()
        Dim i As Integer = Array.IndexOf(Captions(f), aCaption)
        Dim aValues As New List(Of Decimal)
        f.grdcumulative.MoveFirst()
        For k As Integer = 0 To f.grdcumulative.RowCount - 1
            aValues.Add(CDec(f.grdcumulative.GetValue(i)))
            f.grdcumulative.MoveNext()
        Next
        Return aValues.ToArray()
    End Function

    ''' <summary>
    ''' The registry values drive the measure checkboxes: 2 gives an unchecked box, 1 or an absent
    ''' value a checked one, and closing the form writes them back the same way.
    ''' </summary>
    <Fact>
    Public Sub LoadShowsTheReportWithTheSavedMeasures()
        Registry.CurrentUser.CreateSubKey("SOFTWARE").Close()
        Using aKey As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\PAPNETCOLUMN")
            aKey.SetValue("chkVazn", 2)
            aKey.SetValue("chkRial", 1)
            If aKey.GetValue("chkTedad") IsNot Nothing Then aKey.DeleteValue("chkTedad")
        End Using
        ' The load itself (showing the form then checks its first option, which reloads the grid).
        ElmeLin.CumulativeFirstInitialize = False
        Using d As New Dialogs(DialogResult.OK), f As ElmeLin.frmcumulative = ElmeLin.OpenForm({"frmcumulative"})
            ' Form.OnLoad is invoked through reflection so that Load runs without the form being
            ' shown.
            GetType(Form).GetMethod("OnLoad", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
            Assert.Equal(2, f.cboCompany.Items.Count)
            Assert.False(f.chkVazn.Checked)
            Assert.True(f.chkRial.Checked AndAlso f.chkTedad.Checked)
            ' No weight columns appear because chkVazn was read as unchecked; the count columns
            ' come before the rial columns, and each has its four month variants.
            Assert.Equal({"گروه كالا", "شركت", "شعبه", "تعداد-ماه گذشته-O", "تعداد-ماه جاري-O", "تعداد-ماه گذشته-F", "تعداد-ماه جاري-F", "ريال-ماه گذشته-O", "ريال-ماه جاري-O", "ريال-ماه گذشته-F", "ريال-ماه جاري-F"}, Captions(f))
            ' The rows are grouped by company, then branch, and the company column itself is
            ' hidden while it serves as a group.
            Assert.Equal({"شركت", "شعبه"}, f.grdcumulative.RootTable.Groups.Select(Function(g) g.Column.Caption))
            Assert.False(f.grdcumulative.Columns("شركت").Visible)
            Dim aMeasure = f.grdcumulative.RootTable.Columns(3)
            Assert.Equal({"#,##0.###", "Far", "Sum"}, {aMeasure.FormatString, aMeasure.TextAlignment.ToString, aMeasure.AggregateFunction.ToString})
            Assert.Equal("تاريخ و ساعت آخرين بروز رساني : 1405/09/24 - 08:30", f.Label3.Text)
            ' Any message box during the load would have added an entry here.
            Assert.Empty(d.Texts)
        End Using
        ' The second open goes through Show; chkVazn is still read as unchecked, and unchecking
        ' chkRial before Close must be what gets saved.
        Using f As ElmeLin.frmcumulative = Open()
            Assert.False(f.chkVazn.Checked)
            f.chkRial.Checked = False
            f.Close()
        End Using
        Using aKey As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\PAPNETCOLUMN")
            ' After the close: chkRial is now 2 (unchecked), chkTedad 1 (checked although it had
            ' no value), and chkVazn stays 2.
            Assert.Equal({2, 1, 2}, {"chkRial", "chkTedad", "chkVazn"}.Select(Function(n) CInt(aKey.GetValue(n))))
        End Using
    End Sub

    <Fact>
    Public Sub EachLayoutReloadsTheGridAlsoFromRefresh()
        Using d As New Dialogs(DialogResult.OK), f As ElmeLin.frmcumulative = Open()
            ' Each radio button is paired with the captions its layout must start with; the
            ' measure columns follow those leading captions.
            Dim aLayouts As New Dictionary(Of RadioButton, String) From {
                {f.rdoProductCompany, "گروه كالا,شركت,شعبه"}, {f.rdocompanyProduct, "شركت,شعبه,گروه كالا"}, {f.rdoProduct, "گروه كالا"}, {f.rdoCompany, "شركت,شعبه"},
                {f.rdoSalCompany, "سال-ماه,شركت,شعبه"}, {f.RdoCompanySal, "شركت,شعبه,سال-ماه"}, {f.rdoPCompany, "كد كالا,نام كالا,شركت,شعبه,موجودي"}, {f.rdoCProduct, "شركت,شعبه,كد كالا,نام كالا,موجودي"}}
            ' The second company is chosen; with it, the report's query connection must name
            ' catalog ISS.
            f.cboCompany.SelectedValue = 2.101D
            For Each aLayout In aLayouts
                aLayout.Key.Checked = True
                ' xUnit's StartsWith takes the expected prefix first, so the comma-joined captions
                ' must begin with the layout's list, both right after the check and after a
                ' refresh rebuilds the grid.
                Assert.StartsWith(aLayout.Value, String.Join(",", Captions(f)))
                f.btnRefresh.PerformClick()
                Assert.StartsWith(aLayout.Value, String.Join(",", Captions(f)))
                Assert.Contains("initial catalog=ISS", f.SqlCumulative.SelectCommand.Connection.ConnectionString)
            Next
            Assert.Empty(d.Texts)

            For Each aLayout In aLayouts
                aLayout.Key.Checked = False
            Next
            f.btnRefresh.PerformClick()
            ' With no layout checked, refresh shows exactly one message box; its empty caption is
            ' why the recorded text begins with ": ".
            Assert.Equal({": لطفا يكي از گزينه ها را انتخاب نماييد"}, d.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub CompanyPicksItsServerFromPapIni()
        Using f As ElmeLin.frmcumulative = Open()
            ' The form's connection must name the same server as the test database, quoted, as
            ' read from the program's settings.
            Dim aServer As String = New SqlClient.SqlConnectionStringBuilder(pDb.ConnectionString).DataSource
            Assert.Contains("data source=""" & aServer & """", f.CnCumulative.ConnectionString)
            f.cboCompany.SelectedValue = 1.101D
            f.btnRefresh.PerformClick()
            ' The first company sends the query to the SaleMIS catalog on that server.
            Assert.Contains("data source=""" & aServer & """;persist security info=True;initial catalog=SaleMIS", f.SqlCumulative.SelectCommand.Connection.ConnectionString)
        End Using
        ' Without the setting, the address the code names.
        ElmeLin.AppPath = Path.GetTempPath() & Guid.NewGuid().ToString("N")
        ' AppPath points at a fresh, nonexistent folder, so the new form finds no setting and uses
        ' the fixed address the assertion names.
        Using f As New ElmeLin.frmcumulative
            Assert.Contains("data source=""192.168.1.201""", f.CnCumulative.ConnectionString)
        End Using
    End Sub

    <Fact>
    Public Sub ColumnChooserKeepsTheCheckedColumns()
        Using d As New Dialogs(DialogResult.OK), f As ElmeLin.frmcumulative = Open()
            f.rdoCompany.Checked = True
            Dim aListed As String() = Nothing
            d.Answers("frmColumn") = Sub(x)
                                         Dim c As ElmeLin.frmColumn = x
                                         aListed = c.lstColumns.Items.Cast(Of String).ToArray()
                                         ' The loop starts at index 2, so the first two entries
                                         ' (company and branch) keep their state;
                                         ' SetItemChecked(i, i = 4) leaves only the fifth entry
                                         ' checked among the rest.
                                         For i As Integer = 2 To c.lstColumns.Items.Count - 1
                                             c.lstColumns.SetItemChecked(i, i = 4)
                                         Next
                                         c.btnOK.PerformClick()
                                     End Sub
            f.btnColumn.PerformClick()
            Assert.Equal({"شركت", "شعبه"}, aListed.Take(2))
            ' ColumnString holds the chosen captions, each in brackets and joined by commas, in
            ' list order.
            Assert.Equal("[شركت],[شعبه],[" & aListed(4) & "]", ElmeLin.ColumnString)
            Assert.Equal({"شركت", "شعبه", aListed(4)}, Captions(f))

            ' Cancel must leave both the saved column string and the grid's three columns as they
            ' were.
            d.Answers("frmColumn") = Sub(x) CType(x, ElmeLin.frmColumn).btnCancel.PerformClick()
            f.btnColumn.PerformClick()
            Assert.Equal("[شركت],[شعبه],[" & aListed(4) & "]", ElmeLin.ColumnString)
            Assert.Equal(3, Captions(f).Length)

            ' A stock layout's caption query names its two columns otherwise.
            f.rdoPCompany.Checked = True
            d.Answers("frmColumn") = Sub(x)
                                         Dim c As ElmeLin.frmColumn = x
                                         aListed = c.lstColumns.Items.Cast(Of String).ToArray()
                                         ' In the stock layout's list, index 1 is the branch and
                                         ' index 3 the product name, so unchecking them leaves
                                         ' company, product code and stock.
                                         c.lstColumns.SetItemChecked(1, False)
                                         c.lstColumns.SetItemChecked(3, False)
                                         c.btnOK.PerformClick()
                                     End Sub
            f.btnColumn.PerformClick()
            Assert.Equal({"شركت", "شعبه", "كد كالا", "نام كالا", "موجودي"}, aListed)
            Assert.Equal({"شركت", "كد كالا", "موجودي"}, Captions(f))
            Assert.Empty(d.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub FreezeAndPercentChangeTheGrid()
        Using d As New Dialogs(DialogResult.OK), f As ElmeLin.frmcumulative = Open()
            ' Freezing fixes the first column and bolds it; unfreezing undoes both.
            f.ChkFreez.Checked = True
            Assert.Equal(1, f.grdcumulative.FrozenColumns)
            Assert.Equal(TriState.True, f.grdcumulative.RootTable.Columns(0).CellStyle.FontBold)
            f.ChkFreez.Checked = False
            Assert.Equal(0, f.grdcumulative.FrozenColumns)
            Assert.Equal(TriState.False, f.grdcumulative.RootTable.Columns(0).CellStyle.FontBold)

            ' Each measure becomes its share of the column total; a zero total stays as it is.
            f.rdoCompany.Checked = True
            ' If the percent box is disabled, the message texts are shown in the failure.
            Assert.True(f.chkPercent.Enabled, String.Join("|", d.Texts))
            Assert.Equal({100D, 200D, 700D}, Column(f, "تعداد-ماه جاري-O").OrderBy(Function(v) v))
            f.chkPercent.Checked = True
            ' Percent mode divides each cell by its column total: 100, 200 and 700 out of 1000
            ' give 10, 20 and 70.
            Assert.Equal({10D, 20D, 70D}, Column(f, "تعداد-ماه جاري-O").OrderBy(Function(v) v))
            ' The F column totals zero, so its cells stay 0 rather than being divided.
            Assert.Equal({0D, 0D, 0D}, Column(f, "تعداد-ماه جاري-F"))
            ' The measure headers take the image held by PictureBox1 while percent mode is on.
            Assert.Same(f.PictureBox1.Image, f.grdcumulative.RootTable.Columns(3).Image)
            f.chkPercent.Checked = False
            Assert.Equal({100D, 200D, 700D}, Column(f, "تعداد-ماه جاري-O").OrderBy(Function(v) v))
            Assert.Empty(d.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub PrintPreviewsAndExportWritesTheRows()
        Dim aFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
        ' Dialogs types aFile into the save dialog, so the export goes to that path.
        Using d As New Dialogs(DialogResult.OK, aFile), f As ElmeLin.frmcumulative = Open()
            f.rdoPCompany.Checked = True
            f.btnPrint.PerformClick()
            ' Dialogs closes the print preview once its page list exists and records how many
            ' pages it had.
            Assert.True(d.PreviewPages >= 1, String.Join("|", d.Texts))
            f.btnExcel.PerformClick()
            Assert.Equal("هشدار: عمليات با موفقيت به اتمام رسيد", d.Texts.Last())
            ' The export is written as UTF-16 text with tab-separated cells.
            Dim aLines As String() = File.ReadAllLines(aFile, Text.Encoding.Unicode)
            ' Cells may begin with U+202B, the right-to-left embedding mark, which is stripped
            ' before comparing; the trailing tab on each line yields the empty last field.
            Assert.Equal({"كد كالا", "نام كالا", "شركت", "شعبه", "موجودي", ""}, aLines(0).Split(ControlChars.Tab).Select(Function(v) v.TrimStart(ChrW(8235))))
            Assert.Equal({"9", "ماست", "شركت ب", "تبريز", "300.000", ""}, aLines(1).Split(ControlChars.Tab).Select(Function(v) v.TrimStart(ChrW(8235))))
            ' The file has exactly three lines, with the header and the single stock row first.
            Assert.Equal(3, aLines.Length)
        End Using
    End Sub

End Class
