''' <summary>The three alert screens, started as the program starts them, on the stand-in.</summary>
Public Class AlertTests
    Inherits DbTest

    Public Sub New(ByVal aDb As StandIn)
        MyBase.New(aDb)
    End Sub

    ''' <summary>
    ''' Builds a form from a name-then-user argument list such as {"frmAlerts", "5"}, shows it and
    ''' pumps messages once, so Load and its data binding have run before the test reads the grids.
    ''' </summary>
    Private Shared Function Open(ByVal ParamArray aArgs() As String) As Form
        Dim f As Form = ElmeLin.OpenForm(aArgs)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Looks the column up by name in the grid's last table style, so the most recently added style
    ''' is the one checked.
    ''' </summary>
    Private Shared Function Style(ByVal aGrid As DataGrid, ByVal aColumn As String) As DataGridColumnStyle
        Return aGrid.TableStyles(aGrid.TableStyles.Count - 1).GridColumnStyles(aColumn)
    End Function

    ''' <summary>
    ''' Single throws unless exactly one button among the grid's child controls has this text, so a
    ''' missing or doubled button fails the test at this point.
    ''' </summary>
    Private Shared Function Button(ByVal aGrid As DataGrid, ByVal aText As String) As Button
        Return aGrid.Controls.OfType(Of Button).Single(Function(b) b.Text = aText)
    End Function

    ''' <summary>
    ''' OnKeyDown is protected, so it is called through reflection; it raises the form's KeyDown
    ''' handlers with Ctrl+P without needing real keyboard focus.
    ''' </summary>
    Private Shared Sub PressCtrlP(ByVal f As Form)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New KeyEventArgs(Keys.Control Or Keys.P)})
    End Sub

    ''' <summary>
    ''' Inserts one alert header and one detail row for a user. Odd alert numbers get Caption2 "نام"
    ''' and even ones an empty Caption2, so alert 1 shows Field2 and alert 2 hides it. The detail's
    ''' Field1 is "K" plus the alert number, e.g. K1.
    ''' </summary>
    Private Sub AddAlert(ByVal aDb As StandIn, ByVal aUser As Integer, ByVal aAlert As Integer, ByVal aTitle As String, ByVal aColor As String)
        aDb.Execute("INSERT INTO ___vwAlerts_New ([عنوان هشدار], DetailCount, TimeDate, AlertSN, UserID, CompanySystemID, Color, Caption1, Width1, Caption2, Width2) VALUES (@p0, 1, @p1, @p2, @p3, 5, @p4, @p5, -1, @p6, 200)",
                    aTitle, "1405/09/24 10:00", aAlert, aUser, aColor, "كد", If(aAlert Mod 2 = 1, "نام", ""))
        aDb.Execute("INSERT INTO ___vwAlertDetails (AlertID, UserID, Field1, Field2) VALUES (@p0, @p1, @p2, @p3)", aAlert, aUser, "K" & aAlert, "شير")
    End Sub

    <Fact>
    Public Sub AlertsShowTheChosenAlertsDetailsAndPrintThem()
        ' Alerts 1 and 2 belong to user 5 and alert 3 to user 6, so the form opened for user 5
        ' should list two alerts. The extra detail row gives alert 1 two details, K1 and K1b.
        AddAlert(pDb, 5, 1, "كالاهاي زير نقطه سفارش", "Red")
        AddAlert(pDb, 5, 2, "فاكتورهاي باز", "Blue")
        AddAlert(pDb, 6, 3, "هشدار كاربر ديگر", "Red")
        pDb.Execute("INSERT INTO ___vwAlertDetails (AlertID, UserID, Field1) VALUES (1, 5, @p0)", "K1b")
        Using d As New Dialogs(DialogResult.OK), f As ElmeLin.frmAlerts = Open("frmAlerts", "5")
            ' The flag is expected to be True while the form is open and False after Close, as
            ' checked at the end.
            Assert.True(ElmeLin.Flg_ShowAlert)
            Assert.Equal(2, f.dvAlerts.Count)
            Assert.IsType(Of ElmeLin.DataGridTextBoxColumn_Color)(Style(f.grdAlerts, "TimeDate"))
            ' The expected widths pair with the column names in order; UserID is expected to be 0
            ' wide.
            Assert.Equal({400, 80, 120, 170, 0}, {"عنوان هشدار", "DetailCount", "TimeDate", "AlertSN", "UserID"}.Select(Function(c) Style(f.grdAlerts, c).Width))
            ' Renders the grid and samples every second pixel column over the full height. Finding
            ' pure Red and pure Blue shows that each alert's Color value reached the drawn rows
            ' through the colour column style checked above.
            Using b As New Drawing.Bitmap(f.grdAlerts.Width, f.grdAlerts.Height)
                f.grdAlerts.DrawToBitmap(b, New Drawing.Rectangle(0, 0, b.Width, b.Height))
                Dim aColors As New HashSet(Of Integer)
                For x As Integer = 0 To b.Width - 1 Step 2
                    For y As Integer = 0 To b.Height - 1
                        aColors.Add(b.GetPixel(x, y).ToArgb())
                    Next
                Next
                Assert.Contains(Drawing.Color.Red.ToArgb(), aColors)
                Assert.Contains(Drawing.Color.Blue.ToArgb(), aColors)
            End Using

            ' The first alert's details, in the columns its captions name (-1 is 100 wide).
            Dim dvDetails As DataView = f.grdAlertDetails.DataSource
            ' The first alert is current when the form opens, so both of its detail rows are
            ' expected.
            Assert.Equal({"K1", "K1b"}, dvDetails.Cast(Of DataRowView).Select(Function(r) r("Field1")))
            Assert.Equal("كالاهاي زير نقطه سفارش", f.grdAlertDetails.CaptionText)
            Assert.Equal({"كد", "نام"}, {Style(f.grdAlertDetails, "Field1").HeaderText, Style(f.grdAlertDetails, "Field2").HeaderText})
            ' Field3, which AddAlert gives no caption, is expected to be 0 wide.
            Assert.Equal({100, 200, 0}, {"Field1", "Field2", "Field3"}.Select(Function(c) Style(f.grdAlertDetails, c).Width))

            ' Choosing the second alert: its rows only; its empty Caption2 hides Field2.
            f.grdAlerts.CurrentRowIndex = 1
            ' Moving the alerts grid to row 1 is expected to rebind the details to alert 2 alone,
            ' whose only detail is K2.
            Assert.Equal({"K2"}, CType(f.grdAlertDetails.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r("Field1")))
            Assert.Equal("فاكتورهاي باز", f.grdAlertDetails.CaptionText)
            Assert.Equal({100, 0}, {"Field1", "Field2"}.Select(Function(c) Style(f.grdAlertDetails, c).Width))

            ' Ctrl+P and the print button: page setup, then a preview with the rows.
            PressCtrlP(f)
            Assert.Equal("PageSetupDialog", d.Texts.Last())
            Assert.True(d.PreviewPages >= 1)
            ' Resetting to -1 makes the next check pass only if the print button itself produced a
            ' preview, not the earlier Ctrl+P.
            d.PreviewPages = -1
            Button(f.grdAlertDetails, "چاپ").PerformClick()
            Assert.True(d.PreviewPages >= 1)
            f.Close()
            Assert.False(ElmeLin.Flg_ShowAlert)
        End Using

        ' With no alerts the form closes itself (Mono throws where Show meets the closed form).
        Dim aEmpty As Form = ElmeLin.OpenForm({"frmAlerts", "9"})
        Try
            aEmpty.Show()
        Catch ex As ObjectDisposedException
        End Try
        Assert.True(aEmpty.IsDisposed)
    End Sub

    <Fact>
    Public Sub AlertsComeFromTheAlertServerWhenTheDatabaseSaysSo()
        ' Alert 71 exists only in the main database and alert 72 only in the second StandIn, so
        ' the title each form shows tells which server it read.
        AddAlert(pDb, 7, 71, "هشدار سرور اصلي", "Red")
        Using aAlertServer As New StandIn()
            AddAlert(aAlertServer, 7, 72, "هشدار سرور هشدارها", "Red")
            aAlertServer.Execute("INSERT INTO _Vw_AlertSupplier_Store (Userid, sName) VALUES (7, @p0)", "فروشگاه سرور هشدارها")
            pDb.Reset()
            ' The original server is kept so the Finally block can restore both INI sections and
            ' later tests see the usual servers.
            Dim aProfile As New ElmeLin.CProfile(pDb.Folder & "PAP.INI", "AlertServerInfo")
            Dim aMainServer As String = aProfile("Server")
            aProfile("Server") = New SqlClient.SqlConnectionStringBuilder(aAlertServer.ConnectionString).DataSource
            Dim aServerInfo As New ElmeLin.CProfile(pDb.Folder & "PAP.INI", "ServerInfo")
            Try
                ' The store alerts come through the server that [ServerInfo] names, not through cn.
                aServerInfo("Server") = aProfile("Server")
                ' CreateDataSet is called without showing the form, so only the data query runs.
                Using f As New ElmeLin.frmAlertPOSSupplier With {.UserID = 7}
                    f.CreateDataSet()
                    Assert.Equal({"فروشگاه سرور هشدارها"}, f.dvAlerts.Cast(Of DataRowView).Select(Function(r) r("sName")))
                End Using
                ' With [ServerInfo] back on the main server and no ___Alerts_Readfrominifile row,
                ' frmAlerts is expected to read alert 71 from the main database.
                aServerInfo("Server") = aMainServer
                Using f As ElmeLin.frmAlerts = Open("frmAlerts", "7")
                    Assert.Equal("هشدار سرور اصلي", f.dvAlerts(0)("عنوان هشدار"))
                End Using
                ' A row with ReadFromInifile = 1 is expected to make frmAlerts read from the
                ' server named in [AlertServerInfo], which gives alert 72.
                pDb.Execute("INSERT INTO ___Alerts_Readfrominifile (ReadFromInifile) VALUES (1)")
                Using f As ElmeLin.frmAlerts = Open("frmAlerts", "7")
                    Assert.Equal("هشدار سرور هشدارها", f.dvAlerts(0)("عنوان هشدار"))
                End Using
            Finally
                aProfile("Server") = aMainServer
                aServerInfo("Server") = aMainServer
                ' Deleting the flag row stops later tests from reading alerts through the
                ' INI-named server.
                pDb.Execute("DELETE FROM ___Alerts_Readfrominifile")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AlertScreensCloseWhenTheirAlertsCannotBeRead()
        ' Port 0 lets the OS choose a free port. Stopping the listener at once leaves a loopback
        ' port where nothing listens, so every connection attempt below fails; "host,port" is how
        ' a SqlClient data source names a port.
        Dim aListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        aListener.Start()
        Dim aPort As Integer = CType(aListener.LocalEndpoint, Net.IPEndPoint).Port
        aListener.Stop()
        Dim aServerInfo As New ElmeLin.CProfile(pDb.Folder & "PAP.INI", "ServerInfo")
        Dim aMainServer As String = aServerInfo("Server")
        aServerInfo("Server") = "127.0.0.1," & aPort
        ' Mono hands an exception in Load to Application.ThreadException, where .NET shows its crash box.
        Dim aErrors As New List(Of String)
        Dim aHandler As New Threading.ThreadExceptionEventHandler(Sub(s, e) aErrors.Add(e.Exception.Message))
        AddHandler Application.ThreadException, aHandler
        Try
            Using d As New Dialogs(DialogResult.OK)
                ' Each of the three alert forms is expected to dispose itself when its data cannot
                ' be loaded. ObjectDisposedException from Show is ignored because only IsDisposed
                ' matters.
                For Each aName As String In {"frmAlerts", "frmAlertsPos", "frmAlertPOSSupplier"}
                    Dim f As Form = ElmeLin.OpenForm({aName, "5"})
                    Try
                        f.Show()
                    Catch ex As ObjectDisposedException
                    End Try
                    Assert.True(f.IsDisposed, aName)
                Next
            End Using
            ' An empty list means no form let the connection failure escape into ThreadException.
            Assert.Empty(aErrors)
        Finally
            ' Application.ThreadException is a shared event, so the handler is removed even when
            ' an assertion fails; otherwise it would keep collecting errors during other tests.
            RemoveHandler Application.ThreadException, aHandler
            aServerInfo("Server") = aMainServer
            pDb.Reset()
        End Try
    End Sub

    <Fact>
    Public Sub PosAlertsShowSumsAndExportTheChosenAlert()
        ' Rows are (company, OrderNo, AlertSN). The expected serial order 3, 2, 1 matches ordering
        ' by company and then OrderNo: الف/1 is serial 3, الف/2 is serial 2 and ب/1 is serial 1.
        ' Each alert gets one detail row, "فروشگاه n" with Field3 1000 and Field4 1500000.
        For Each a As Object() In {New Object() {"شركت ب", 1, 1}, New Object() {"شركت الف", 2, 2}, New Object() {"شركت الف", 1, 3}}
            pDb.Execute("INSERT INTO ___vwAlerts_New_k ([نام شرکت], [عنوان هشدار], DetailCount, TimeDate, SumCount, SumRial, AlertSN, UserID, CompanySystemID, OrderNo, Color, Caption1, Width1, Caption4, Width4) VALUES (@p0, @p1, 1, @p2, 1500, 2500000, @p3, 5, 5, @p4, @p5, @p6, -1, @p7, 120)",
                        a(0), "موجودي " & a(2), "1405/09/24", a(2), a(1), "Green", "فروشگاه", "ريال")
            pDb.Execute("INSERT INTO ___vwAlertDetails_k (AlertID, UserID, Field1, Field3, Field4) VALUES (@p0, 5, @p1, 1000, 1500000)", a(2), "فروشگاه " & a(2))
        Next
        ' A fresh GUID name means the file cannot exist beforehand, which the check after the
        ' cancelled save relies on.
        Dim aFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
        Using d As New Dialogs(DialogResult.OK), f As ElmeLin.frmAlertsPos = Open("frmAlertsPos", "5")
            Assert.True(ElmeLin.Flg_ShowAlertPos)
            Assert.Equal({3, 2, 1}, f.dvAlerts.Cast(Of DataRowView).Select(Function(r) CInt(r("AlertSN"))))
            Assert.Equal("#,###", CType(Style(f.grdAlerts, "SumRial"), DataGridTextBoxColumn).Format)
            ' Index 3 is the details grid's fourth column, which is expected to share the
            ' thousands format of SumRial.
            Assert.Equal("#,###", CType(f.grdAlertDetails.TableStyles(0).GridColumnStyles(3), DataGridTextBoxColumn).Format)
            Assert.Equal(100, Style(f.grdAlertDetails, "Field1").Width)

            ' Cancelling the file dialog writes nothing; a file name gets the chosen alert's rows.
            f.grdAlerts.CurrentRowIndex = 1
            ' No file name has been given to the dialog yet, so this first click is expected to
            ' open the save dialog and write nothing.
            Button(f.grdAlertDetails, "Excel").PerformClick()
            Assert.Equal("SaveFileDialog", d.Texts.Last())
            Assert.False(File.Exists(aFile))
            d.Files = aFile
            Button(f.grdAlertDetails, "Excel").PerformClick()
            Assert.Equal("هشدار: عمليات با موفقيت به اتمام رسيد", d.Texts.Last())
            ' The file is read as UTF-16. The header is Field1 to Field11, each preceded by U+202B
            ' and followed by a tab. The data row is Field1, an empty Field2, 1000, 1500000 and
            ' eight more tabs: 11 tab-ended cells in all.
            Assert.Equal({String.Concat(Enumerable.Range(1, 11).Select(Function(n) ChrW(&H202B) & "Field" & n & vbTab)), "فروشگاه 2" & vbTab & vbTab & "1000" & vbTab & "1500000" & New String(ControlChars.Tab, 8)},
                         File.ReadAllLines(aFile, Text.Encoding.Unicode))
            f.Close()
            Assert.False(ElmeLin.Flg_ShowAlertPos)
        End Using
    End Sub

    <Fact>
    Public Sub SupplierAlertsFollowStoreSupplierAndSearch()
        ' Two stores for user 5, one with three suppliers below and one with a single supplier.
        pDb.Execute("INSERT INTO _Vw_AlertSupplier_Store VALUES (5, @p0, @p1, 3, 100, 50, 1000000, 500000, @p2); INSERT INTO _Vw_AlertSupplier_Store VALUES (5, @p3, @p1, 1, 10, 5, 100000, 50000, @p2)", "فروشگاه مركزي", "1405/09/24", "Red", "فروشگاه شرق")
        ' Three suppliers belong to the central store and پخش البرز also belongs to the east
        ' store. Each gets one product coded "K-" plus the supplier name, e.g. K-پخش البرز.
        For Each s As Object() In {New Object() {"فروشگاه مركزي", "پخش البرز", "قطعي"}, New Object() {"فروشگاه مركزي", "صنايع شير ايران", "اماني"}, New Object() {"فروشگاه مركزي", "پخش شير", "قطعي"}, New Object() {"فروشگاه شرق", "پخش البرز", "قطعي"}}
            pDb.Execute("INSERT INTO _Vw_AlertSupplier_Supplier VALUES (5, @p0, 1, @p1, @p2, 100, 1000000, 2)", s)
            pDb.Execute("INSERT INTO _Vw_AlertSupplier_Product (UserID, sName, Storeid, peymankar, Noegharardad, KalaCode, KalaName, Mojoodi) VALUES (5, @p0, 1, @p1, @p2, @p3, @p4, 60)", s(0), s(1), s(2), "K-" & s(1), "كالاي " & s(0))
        Next
        ' A product of the central store's پخش البرز under another contract type, which no grid row shows.
        pDb.Execute("INSERT INTO _Vw_AlertSupplier_Product (UserID, sName, Storeid, peymankar, Noegharardad, KalaCode) VALUES (5, @p0, 1, @p1, @p2, 'K-other')", "فروشگاه مركزي", "پخش البرز", "اماني")
        Dim aFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
        ' The dialog object gets the file name from the start, so the Excel click below writes the
        ' file directly.
        Using d As New Dialogs(DialogResult.OK, aFile), f As ElmeLin.frmAlertPOSSupplier = Open("frmAlertPOSSupplier", "5")
            ' Both functions re-read DataSource on every call, because selection and search
            ' changes may bind a new view to the grid.
            Dim Suppliers As Func(Of String()) = Function() CType(f.grdSupplier.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CStr(r("peymankar"))).ToArray()
            Dim Products As Func(Of String()) = Function() CType(f.grdAlertDetails.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CStr(r("KalaCode"))).ToArray()
            Assert.Equal({"فروشگاه شرق", "فروشگاه مركزي"}, f.dvAlerts.Cast(Of DataRowView).Select(Function(r) r("sName")))
            Assert.Equal({"پخش البرز"}, Suppliers())
            ' Row 0 is the east store with one supplier; row 1, the central store, is expected to
            ' list its three suppliers in insertion order.
            f.grdAlerts.CurrentRowIndex = 1
            Assert.Equal({"پخش البرز", "صنايع شير ايران", "پخش شير"}, Suppliers())
            ' The second supplier under اماني has a single product, K-صنايع شير ايران.
            f.grdSupplier.CurrentRowIndex = 1
            Assert.Equal({"K-صنايع شير ايران"}, Products())

            ' Every word must stand in the name; one character keeps the last search.
            f.TxtSearch.Text = "شير پخش"
            Assert.Equal({"پخش شير"}, Suppliers())
            f.TxtSearch.Text = "ش"
            Assert.Equal({"پخش شير"}, Suppliers())
            f.TxtSearch.Text = "xyz"
            Assert.Empty(Suppliers())
            ' With no supplier left, the product grid is expected to be empty too.
            Assert.Empty(Products())
            f.TxtSearch.Text = ""
            Assert.Equal(3, Suppliers().Length)

            f.grdSupplier.CurrentRowIndex = 0
            ' K-other has the same store and supplier but contract اماني, so only the قطعي product
            ' matches this row.
            Assert.Equal({"K-پخش البرز"}, Products())
            Button(f.grdAlertDetails, "چاپ").PerformClick()
            Assert.True(d.PreviewPages >= 1)
            Button(f.grdAlertDetails, "Excel").PerformClick()
            Dim aLines As String() = File.ReadAllLines(aFile, Text.Encoding.Unicode)
            ' Column 2 of each exported line, with its leading U+202B removed, holds the KalaCode
            ' header and then the single product's code.
            Assert.Equal({"KalaCode", "K-پخش البرز"}, aLines.Select(Function(l) l.Split(ControlChars.Tab)(2).TrimStart(ChrW(&H202B))))
            ' Each line ends with a tab, so the last split piece is empty.
            Assert.Equal("", aLines(1).Split(ControlChars.Tab).Last())
        End Using
    End Sub

End Class
