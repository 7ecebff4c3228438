''' <summary>frmManagement's jobs, through its own handlers, on the stand-in.</summary>
Public Class ManagementTests
    Inherits DbTest

    Public Sub New(ByVal aDb As StandIn)
        MyBase.New(aDb)
    End Sub

    ''' <summary>
    ''' Each call makes a new uniquely named temp folder, so tests never share files.
    ''' </summary>
    Private Shared Function NewFolder() As String
        Dim aFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(aFolder)
        Return aFolder
    End Function

    ''' <summary>
    ''' The arguments go straight to OpenForm: the form name, then the ids the tests pass, with
    ''' "programmer" enabling the editing buttons; DoEvents lets the handlers queued by Show run.
    ''' </summary>
    Private Shared Function Open(ByVal ParamArray aArgs() As String) As ElmeLin.frmManagement
        Dim f As ElmeLin.frmManagement = ElmeLin.OpenForm(aArgs)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Function Logo(ByVal aCompanySN As Decimal) As Byte()
        ' Reads the logo bytes from the company's first matching row, so that row must exist.
        Return CType(ElmeLin.cn.NewDataView("SELECT Arm FROM ___uCompany WHERE CompanySN = @p", aCompanySN)(0)("Arm"), Byte())
    End Function

    <Fact>
    Public Sub LogoIsBrowsedSavedAndShown()
        ' The companies are inserted in reverse name order; the list still shows them sorted, so
        ' index 0 is company 2.5.
        pDb.Execute("INSERT INTO ___uCompany (CompanySN, Name) VALUES (@p0, @p1); INSERT INTO ___uCompany (CompanySN, Name) VALUES (@p2, @p3)", 1.5D, "شركت ب", 2.5D, "شركت الف")
        Dim aImage As String = Path.Combine(NewFolder(), "arm.png")
        Using b As New Drawing.Bitmap(12, 12)
            b.Save(aImage, Drawing.Imaging.ImageFormat.Png)
        End Using
        Using d As New Dialogs(DialogResult.OK, aImage), f As ElmeLin.frmManagement = Open("frmManagement", "1", "programmer")
            f.TabControl1.SelectedIndex = 0
            Assert.Equal({"شركت الف", "شركت ب"}, f.lstCompany.Items.Cast(Of Object).Select(Function(x) f.lstCompany.GetItemText(x)).Take(2))
            f.lstCompany.SelectedIndex = 0
            Assert.Null(f.picArmDE.Image)
            ' Dialogs types aImage into the open dialog, and the chosen path lands in txtFilePath.
            f.btnBrowse.PerformClick()
            Assert.Equal(aImage, f.txtFilePath.Text)

            ' The company has its row: Save updates it, and the list shows the logo again.
            f.btnSave.PerformClick()
            Assert.Equal(File.ReadAllBytes(aImage), Logo(2.5D))
            Assert.Equal(12, f.picArmDE.Image.Width)

            ' Its row is gone by the time of Save: Save inserts one.
            pDb.Execute("DELETE FROM ___uCompany WHERE CompanySN = @p0", 2.5D)
            f.btnSave.PerformClick()
            Assert.Equal(File.ReadAllBytes(aImage), Logo(2.5D))
            ' Dialogs also records each file dialog by its type name, which ends in "Dialog", so
            ' those entries are filtered out.
            Assert.Empty(d.Texts.Where(Function(t) Not t.EndsWith("Dialog")))

            ' A file that is not there: Save shows why and stores nothing.
            f.txtFilePath.Text = aImage & ".missing"
            f.btnSave.PerformClick()
            ' The message names the missing file, and the stored logo keeps the earlier bytes.
            Assert.Contains("arm.png.missing", d.Texts.Last())
            Assert.Equal(File.ReadAllBytes(aImage), Logo(2.5D))
        End Using

        Using f As ElmeLin.frmManagement = Open("frmManagement", "1")
            ' Without "programmer", every editing button stays disabled.
            Assert.False(f.btnSave.Enabled OrElse f.btnAdd.Enabled OrElse f.btnDelete.Enabled OrElse f.btnBrowseSystemFile.Enabled OrElse f.btnDisplayZipFiles.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub VersionsAreAddedListedShownAndDeleted()
        ' Company 3.5 gets systems 11 and 12, both linked to user 2; company 0.5 gets none.
        pDb.Execute("DELETE FROM ___uCompany; INSERT INTO ___uCompany (CompanySN, Name) VALUES (@p0, @p1); INSERT INTO ___uCompany (CompanySN, Name) VALUES (0.5, @p2); INSERT INTO ___uCompanySystem VALUES (11, @p0, 1, @p3, 1); INSERT INTO ___uCompanySystem VALUES (12, @p0, 2, @p4, 0); INSERT INTO ___uUserSystem VALUES (2, 11); INSERT INTO ___uUserSystem VALUES (2, 12)", 3.5D, "شركت ج", "شركت د", "انبار", "حقوق")
        Dim aFolder As String = NewFolder()
        For Each aName As String In {"a.txt", "b.txt", "c.txt"}
            File.WriteAllText(Path.Combine(aFolder, aName), aName)
        Next
        Using d As New Dialogs(DialogResult.OK), f As ElmeLin.frmManagement = Open("frmManagement", "2", "programmer")
            ' The start chooses the company that the box lists first, by name.
            Assert.Equal(3.5D, CDec(f.cmbCompany.SelectedValue))
            ' Only system 11 is listed, although user 2 is linked to both systems.
            Assert.Equal({"انبار"}, f.lstSystem.Items.Cast(Of Object).Select(Function(x) f.lstSystem.GetItemText(x)))
            f.lstSystem.SelectedIndex = 0
            Assert.Equal(0, f.lstSystemFile.Items.Count)

            ' Clear list forgets the picked files: Add then stores nothing.
            d.Files = Path.Combine(aFolder, "c.txt")
            f.btnBrowseSystemFile.PerformClick()
            f.Btn_ListClear.PerformClick()
            f.btnAdd.PerformClick()
            Assert.Equal(0, f.lstSystemFile.Items.Count)

            ' A second pick adds only the names not listed yet; the next Browse starts in the folder.
            d.Files = """" & Path.Combine(aFolder, "a.txt") & """ """ & Path.Combine(aFolder, "b.txt") & """"
            f.btnBrowseSystemFile.PerformClick()
            d.Files = """" & Path.Combine(aFolder, "b.txt") & """ """ & Path.Combine(aFolder, "c.txt") & """"
            f.btnBrowseSystemFile.PerformClick()
            Assert.Equal({"a.txt", "b.txt", "c.txt"}, f.lstFileNames.Items.Cast(Of String).Select(Function(x) Path.GetFileName(x)))
            Assert.Equal(aFolder, f.OpenFileDialog1.InitialDirectory)
            ' The version box starts with today's solar date, in its first ten characters.
            Assert.Equal(Tools.Jalali.FDate(Tools.Jalali.JToday("SHORT")), f.txtVersion.Text.Substring(0, 10))

            ' Add stores the zipped files as a new version, up to three a system; each Add takes a
            ' new pick.
            For i As Integer = 1 To 4
                If i > 1 Then f.btnBrowseSystemFile.PerformClick()
                f.txtVersion.Text = "1405/09/2" & i
                f.btnAdd.PerformClick()
            Next
            ' The list shows newest first; the fourth Add was refused, leaving one warning.
            Assert.Equal({"1405/09/23", "1405/09/22", "1405/09/21"}, f.lstSystemFile.Items.Cast(Of Object).Select(Function(x) f.lstSystemFile.GetItemText(x)))
            Assert.StartsWith("توجه: حداكثر تا 3 فايل", Assert.Single(d.Texts.Where(Function(t) Not t.EndsWith("Dialog"))))
            ' Choosing an entry copies its version into txtVersion.
            f.lstSystemFile.SelectedIndex = 1
            Assert.Equal("1405/09/22", f.txtVersion.Text)
            f.lstSystemFile.SelectedIndex = 0
            Assert.Equal("1405/09/23", f.txtVersion.Text)

            ' The chosen version's zip holds the files.
            f.lstSystemFile.SelectedIndex = 2
            f.btnDisplayZipFiles.PerformClick()
            ' The zip listing's caption is the version, and each file name in the text is followed
            ' by CRLF.
            Assert.Equal("1405/09/21: a.txt" & vbCrLf & "b.txt" & vbCrLf & "c.txt" & vbCrLf, d.Texts.Last())

            ' Delete asks first: No keeps the version, Yes removes it.
            d.Answer = DialogResult.No
            f.btnDelete.PerformClick()
            Assert.Equal(3, f.lstSystemFile.Items.Count)
            d.Answer = DialogResult.Yes
            f.btnDelete.PerformClick()
            ' The row count for system 11 confirms the version left the table, not just the list.
            Assert.Equal(2, CInt(ElmeLin.cn.ExecuteScaler("SELECT count(*) FROM ___uSystemFile WHERE CompanySystemID = 11")))
            Assert.Equal(2, f.lstSystemFile.Items.Count)

            ' A company with no systems for the user: Browse opens nothing.
            f.cmbCompany.SelectedIndex = 1
            Assert.Equal(0, f.lstSystem.Items.Count)
            Dim aShown As Integer = d.Texts.Count
            f.btnBrowseSystemFile.PerformClick()
            ' No new text means no file dialog opened, since Dialogs records every one.
            Assert.Equal(aShown, d.Texts.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ScriptRunsWithOsqlOnlyWhenEveryFieldIsFilled()
        Dim aScript As String = Path.Combine(NewFolder(), "users.sql")
        File.WriteAllText(aScript, "INSERT INTO v_Users (userid, username) VALUES (31, N'مدير')" & vbLf & "GO" & vbLf)
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Using d As New Dialogs(DialogResult.OK, aScript), f As ElmeLin.frmManagement = Open("frmManagement", "1", "programmer")
            f.TabControl1.SelectedIndex = 2
            f.btnOpenFile.PerformClick()
            Assert.Equal(aScript, f.txtScript.Text)
            Dim aServer As String = New SqlClient.SqlConnectionStringBuilder(pDb.ConnectionString).DataSource
            f.txtserver.Text = aServer
            f.txtUserName.Text = "sa"
            ' The database name is still empty, so the form refuses to run the script.
            f.btnExecution.PerformClick()
            Assert.Equal("خطا: اطلاعات وارد شده براي اجراي دستورات كافي نيست!", d.Texts.Last())

            f.txtDatabaseName.Text = "Common"
            f.btnExecution.PerformClick()
            Dim aUser As Object = ""
            ' The script runs outside the form's thread, so the test polls up to 100 times, 200 ms
            ' apart (about 20 seconds), for the inserted user.
            For i As Integer = 1 To 100
                aUser = ElmeLin.cn.ExecuteScaler("SELECT username FROM v_Users WHERE userid = 31")
                If aUser.ToString <> "" Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Assert.Equal("مدير", aUser)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionLabelShowsTheConnectionAgainOnReset()
        Using f As ElmeLin.frmManagement = Open("frmManagement", "1", "programmer")
            Assert.Equal(pDb.ConnectionString, f.lblConnectionString.Text)
            f.lblConnectionString.Text = ""
            ' Invoking LinkLabel.OnLinkClicked raises lnkReset's LinkClicked as a click would,
            ' refilling the label from the program's connection.
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.lnkReset, {New LinkLabelLinkClickedEventArgs(f.lnkReset.Links(0))})
            Assert.Equal(ElmeLin.cn.Connection.ConnectionString, f.lblConnectionString.Text)
        End Using
    End Sub

End Class
