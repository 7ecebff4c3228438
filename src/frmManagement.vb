' Manages a company's uploaded system packages, a company arm image, and SQL scripts run through
' osql.exe. Load reads the user's systems once into dvSystems. After that, the company combo sets
' pCompanyID, which filters dvSystems into lstSystem; the chosen system sets pCompanySystemID,
' which rebinds lstSystemFile; the chosen file fills txtVersion. Picked files collect in
' pFileNames until btnAdd zips and stores them and clears the list. The selection handlers return
' at once while cn.Binding is true, so one rebind does not cascade into others; Option Compare
' Text makes this file's VB string comparisons case-insensitive.
Option Compare Text

Public Class frmManagement

    Protected da As System.Data.SqlClient.SqlDataAdapter
    Protected cbd As System.Data.SqlClient.SqlCommandBuilder
    Protected dsPictures As System.Data.DataSet
    Protected didPreviouslyConnect As Boolean = False
    Private pButtonCount As Integer
    Public pUserID As Integer
    Private pSystemID As Decimal
    ''' <summary>
    ''' Set from the company combo, and 0 when its value cannot be converted; RefreshSystems2
    ''' filters dvSystems by it.
    ''' </summary>
    Public pCompanyID As Decimal
    ''' <summary>
    ''' Set from lstSystem's value, and 0 when that cannot be converted; it is the parameter of the
    ''' parameterless RefreshSystemFile query.
    ''' </summary>
    Private pCompanySystemID As Decimal
    ''' <summary>
    ''' Filled once by ReadSystems and only re-filtered afterwards, so changing company never
    ''' re-runs the stored procedure.
    ''' </summary>
    Private dvSystems As DataView
    Private dvSystemFile As DataView
    Private dvCompany As DataView
    Private dvCompany2 As DataView
    ''' <summary>
    ''' Full paths waiting for the next btnAdd; Nothing when no files are pending.
    ''' </summary>
    Private pFileNames() As String
    ''' <summary>
    ''' Applied at the end of Load, after the defaults, so the caller's company wins over the first
    ''' row.
    ''' </summary>
    Public CmbSelectedvalue As Object

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmAbout As New frmAbout
        frmAbout.ShowDialog(Me)
        frmAbout.Dispose()
    End Sub

    'EXIT Item

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub


    ''' <summary>
    ''' Previews the picked image in picArmDE and puts its path in txtFilePath, which btnSave reads;
    ''' FilterIndex is 1-based, so 2 preselects Bitmaps.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        With OpenFileDialog1
            .InitialDirectory = "C:\"
            .Filter = "All Files|*.*|Bitmaps|*.bmp|GIFs|*.gif|JPEGs|*.jpg"
            .FilterIndex = 2
        End With

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            With picArmDE
                .Image = Image.FromFile(OpenFileDialog1.FileName)
                .SizeMode = PictureBoxSizeMode.CenterImage
                .BorderStyle = BorderStyle.Fixed3D
            End With
            txtFilePath.Text = OpenFileDialog1.FileName
        End If
    End Sub


    ''' <summary>
    ''' Stores the file in txtFilePath into the Arm column of the ___uCompany row keyed by the
    ''' selected lstCompany value, then rebinds so the picture shows the saved data.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If Not vIsProgrammer Then
            Return
        End If
        If SaveFileToDB(txtFilePath.Text, "___uCompany", "Arm", "CompanySN", lstCompany.SelectedValue) Then
            RefreshCompanyDE()
        End If
        Return
    End Sub


    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
            Case 1
        End Select
    End Sub

    ''' <summary>
    ''' Order matters here: ReadSystems must fill dvSystems before RefreshSystems2 filters it, and
    ''' the buttons that write data are enabled only for vIsProgrammer.
    ''' </summary>
    Private Sub frmManagement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblConnectionString.Text = cn.Connection.ConnectionString
        lstSystem.Enabled = True
        SetWaitCursor()
        btnSave.Enabled = vIsProgrammer
        btnBrowseSystemFile.Enabled = vIsProgrammer
        btnAdd.Enabled = vIsProgrammer
        btnDelete.Enabled = vIsProgrammer
        btnDisplayZipFiles.Enabled = vIsProgrammer
        ToolTip1.ShowAlways = True
        ReadSystems()
        RefreshCompany()
        If cmbCompany.Items.Count > 0 Then
            ' Going to -1 first means that moving to 0 is a real change, even when index 0 was
            ' already selected.
            cmbCompany.SelectedIndex = -1
            Me.cmbCompany.SelectedIndex = 0
        End If

        RefreshSystems2()
        RefreshCompanyDE()
        DisplayArm(lstCompany.SelectedIndex, dvCompany2, picArmDE)

        Me.TabControl1.SelectedIndex = 1

        SetDefaultCursor()

        ' The handler is also called directly so that the system list follows the caller's company
        ' even if SelectedValue did not change.
        Me.cmbCompany.SelectedValue = CmbSelectedvalue

        Me.cmbCompany_SelectedValueChanged(Me, EventArgs.Empty)

    End Sub

    Private Sub Test()
        Dim s As String

        s = Command()
        s = System.Environment.CurrentDirectory
        s = Format(Now, "yyyy/MM/dd hh:mm")

    End Sub

    Private Sub RefreshCompany()

        dvCompany = cn.BindComponent(cmbCompany, _
            "SELECT CompanySN, Name, Arm " & vbCrLf & _
            "FROM ___vwCompany " & vbCrLf & _
            "ORDER BY Name", _
            "Name", "CompanySN" _
            )

    End Sub

    ''' <summary>
    ''' The index is taken before rebinding and restored afterwards; with no prior selection and at
    ''' least one row, row 0 is chosen. The index is positional, so if saving a row changes the name
    ''' order, a different company may be reselected.
    ''' </summary>
    Private Sub RefreshCompanyDE()
        Dim ix As Integer
        ix = lstCompany.SelectedIndex

        dvCompany2 = cn.BindComponent(lstCompany, _
            "SELECT CompanySN, Name, Arm " & vbCrLf & _
            "FROM ___vwCompany " & vbCrLf & _
            "ORDER BY Name", _
            "Name", "CompanySN" _
            )

        If ix < 0 And lstCompany.Items.Count > 0 Then
            ix = 0
        End If

        If ix >= 0 Then
            lstCompany.SelectedIndex = ix
            DisplayArm(lstCompany.SelectedIndex, dvCompany2, picArmDE)
        End If

    End Sub

    Private Sub RefreshSystems2()

        If cn.Binding Then Exit Sub

        ' For pCompanyID = 5 the filter is "CompanyID = 5 and SystemEnabled = 1"; after it, every
        ' row has SystemEnabled 1, so the sort does not reorder them.
        dvSystems.RowFilter = "CompanyID = " & pCompanyID & " and SystemEnabled = 1"
        dvSystems.Sort = "SystemEnabled Desc"

        cn.BindComponent(lstSystem, dvSystems, "SystemSharh", "CompanySystemSN")

    End Sub

    Private Sub ReadSystems()
        Dim sSQL As String

        sSQL = "exec ___Sp_CompanySystemUsers @UserID"


        dvSystems = cn.NewDataView(sSQL, pUserID)

    End Sub

    Private Sub cmbCompany_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCompany.SelectedValueChanged
        If cn.Binding Then Exit Sub

        Try
            ' SelectedValue may be Nothing or DBNull when nothing is selected; a failed conversion
            ' lands in the Catch, and 0 then matches only systems with CompanyID 0.
            pCompanyID = cmbCompany.SelectedValue
        Catch ex As Exception
            pCompanyID = 0
        End Try

        RefreshSystems2()

        Exit Sub


    End Sub

    ''' <summary>
    ''' A blank or whitespace name returns False without opening anything; otherwise the array is
    ''' sized to the file length and filled by a single Read call.
    ''' </summary>
    Private Function ReadFileToArray(ByVal aFileName As String, ByRef aArray() As Byte) As Boolean
        Dim fs As System.IO.FileStream
        Dim sFN As String = aFileName.Trim

        If sFN.Length = 0 Then
            Return False
        End If


        fs = New System.IO.FileStream(aFileName, IO.FileMode.Open, IO.FileAccess.Read)

        ReDim aArray(CInt(fs.Length - 1))

        fs.Read(aArray, 0, aArray.Length)

        fs.Close()

        ReadFileToArray = True

    End Function

    ''' <summary>
    ''' FileMode.Create truncates an existing file. A write failure is rethrown as a new Exception
    ''' with the same message, and the stream is closed in Finally either way.
    ''' </summary>
    Private Function WriteArrayToFile(ByVal aFileName As String, ByRef aArray() As Byte) As Boolean
        Dim sFN As String = aFileName.Trim
        Dim Result As Boolean
        Result = False

        If sFN.Length = 0 Then
            Return False
        End If


        Dim fs As System.IO.FileStream = New System.IO.FileStream(aFileName, IO.FileMode.Create, IO.FileAccess.Write)
        Try
            fs.Write(aArray, 0, aArray.Length)
            Result = True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            fs.Close()
        End Try

        WriteArrayToFile = Result

    End Function

    ''' <summary>
    ''' Writes the file's bytes into one column as an upsert: a row count for the key selects UPDATE
    ''' or INSERT. Only the value and key are parameters; table, column and key names go into the
    ''' SQL text as given. Returns True only when the write ran, and shows any error and returns
    ''' False otherwise.
    ''' </summary>
    Private Function SaveFileToDB(ByVal aFileName As String, ByVal aTableName As String, ByVal aFieldName As String, ByVal aPKName As String, ByVal aPKValue As String) As Boolean
        Dim Cmd As System.Data.SqlClient.SqlCommand
        Dim arr() As Byte
        Dim Result As Boolean = False
        Dim sSQL As String
        Dim IsUpdate As Boolean
        Try
            If Not ReadFileToArray(aFileName, arr) Then
                Return False
            End If
            Dim C As System.Data.SqlClient.SqlCommand

            Try
                C = cn.NewSqlCommand("Select Count(*) from " & aTableName & " WHERE " & aPKName & " = @PKValue", aPKValue)
                cn.OpenConnection()
                If CType(C.ExecuteScalar, Int16) > 0 Then
                    IsUpdate = True
                Else
                    IsUpdate = False
                End If
                C.Dispose()
            Catch ex As Exception
                ' If counting fails, the UPDATE form is used.
                IsUpdate = True
            Finally
                cn.CloseConnection()
            End Try
            If IsUpdate Then
                sSQL = "UPDATE " & aTableName & " SET " & aFieldName & " = @NewNalue  WHERE " & aPKName & " = @PKValue"
            Else
                sSQL = "insert  into " & aTableName & "(" & aFieldName & " , " & aPKName & ") " & "values (@NewNalue, @PKValue)"
            End If

            Cmd = cn.NewSqlCommand(sSQL, arr, aPKValue)
            cn.OpenConnection()
            Cmd.ExecuteNonQuery()
            cn.CloseConnection()
            Result = True
        Catch objException As System.Data.SqlClient.SqlException
            ShowException(objException, "SQL Exception Error!")
        Catch objException As System.Exception
            ShowException(objException, "Connection Failed!")
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Lists the files for every company system with this SystemID through the join, newest Version
    ''' first, and binds the DataTable directly.
    ''' </summary>
    Private Sub RefreshSystemFile(ByVal aSystemID As Decimal)
        Dim dscmd As System.Data.SqlClient.SqlCommand
        Dim ds As DataSet
        ' These locals shadow the da and cbd fields, so those fields are left untouched here.
        Dim cbd As System.Data.SqlClient.SqlCommandBuilder
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Try
            dscmd = cn.NewSqlCommand("SELECT SystemFileSN, SystemID," & " " & _
            "Version" & " " & _
            "FROM ___uSystemFile INNER JOIN ___vwCompanySystem ON ___vwCompanySystem.CompanySystemSN = ___uSystemFile.CompanySystemID WHERE SystemID = " & _
                                     "@SystemID " & " order by Version desc", aSystemID)
            da = New System.Data.SqlClient.SqlDataAdapter(dscmd)
            cbd = New System.Data.SqlClient.SqlCommandBuilder(da)
            ds = New System.Data.DataSet()
            da.Fill(ds)
            With Me.lstSystemFile
                .DataSource = ds.Tables(0)
                .DisplayMember = "Version"
                .ValueMember = "SystemFileSN"
            End With
        Catch objException As System.Data.SqlClient.SqlException
            ShowException(objException, "SQL Exception Error!")
        Catch objException As System.Exception
            ShowException(objException, "Connection Failed!")
        End Try
    End Sub
    ''' <summary>
    ''' This overload is the one the handlers use; it lists only pCompanySystemID's files, ordered
    ''' by Version text descending, and keeps the view in dvSystemFile.
    ''' </summary>
    Private Sub RefreshSystemFile()
        dvSystemFile = cn.BindComponent(lstSystemFile, "SELECT SystemFileSN, Version, CompanySystemID" & " " & _
            "FROM ___uSystemFile" & " " & _
            "WHERE CompanySystemID = @CompanySystemID order by Version desc", "Version", "SystemFileSN", pCompanySystemID)
    End Sub

    Private Sub RefreshVersionText()
        With lstSystemFile
            If (.SelectedIndex >= 0) Then
                ' GetItemText returns the DisplayMember, so this copies the Version of the
                ' selected row.
                txtVersion.Text = .GetItemText(.Items(.SelectedIndex))
            Else
                txtVersion.Text = ""
            End If
        End With
    End Sub

    Private Sub lstCompany_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCompany.SelectedValueChanged
        If cn.Binding Then Exit Sub

        DisplayArm(lstCompany.SelectedIndex, dvCompany2, picArmDE)
    End Sub
    ''' <summary>
    ''' The dialog opens in the folder last used for this system, read from the registry. Once a
    ''' pick is accepted, lstSystem is locked so pending files cannot be stored under a different
    ''' system.
    ''' </summary>
    Private Sub BrowseSystemFiles()
        Dim FNs() As String
        ' With no system selected (a company with no enabled systems) there is nothing to pick for.
        If CDec(lstSystem.SelectedValue) = 0 Then
            Return
        End If
        With OpenFileDialog1
            .InitialDirectory = Me.GetLastExePathinReg(lstSystem.SelectedValue.ToString)
            .Filter = "All Files|*.*|Exe|*.exe"
            .FilterIndex = 1
            .Multiselect = True
        End With

        Dim FileName As String

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            lstSystem.Enabled = False
            Me.SetLastExePathinReg()
            FNs = OpenFileDialog1.FileNames
            ' With no names pending (none picked yet, or the list cleared), a new pick replaces
            ' them instead of merging.
            If pFileNames Is Nothing Or lstFileNames.Items.Count = 0 Then
                pFileNames = FNs
            Else

                ' Duplicates are skipped. For example, pending {a, b} plus a pick of {b, c} gives
                ' {a, b, c}. Array.IndexOf compares with String.Equals, so Option Compare Text
                ' does not apply, and two names that differ only in case are both kept.
                For Each FileName In FNs
                    If Array.IndexOf(pFileNames, FileName) < 0 Then
                        ' Grows the array by one slot, and the new name goes into that last slot.
                        ReDim Preserve pFileNames(pFileNames.Length)
                        pFileNames.SetValue(FileName, pFileNames.Length - 1)
                    End If
                Next
            End If
            lstFileNames.DataSource = pFileNames
            ' The suggested version is the Jalali short date plus the 24-hour time, which the user
            ' may edit before adding.
            txtVersion.Text = Tools.Jalali.FDate(Tools.Jalali.JToday("SHORT")) & " " & Format(Now, "HH:mm")
            ' SetLastExePathinReg has already read FileName, so clearing it now only stops the
            ' next dialog from preselecting a name.
            OpenFileDialog1.FileName = Nothing
        Else
            ' the user did not select a file

            If lstFileNames.Items.Count = 0 Then
                lstSystem.Enabled = True
                Return
            End If
        End If
        Return
    End Sub
    Private Sub SetLastExePathinReg()
        Dim regKey As Microsoft.Win32.RegistryKey

        ' The key sits directly under HKEY_CURRENT_USER and is named by the system value. With
        ' multiselect, FileName is the first selected file, so its folder is the one remembered.
        regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(lstSystem.SelectedValue.ToString)
        regKey.SetValue("Path", System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName))
        regKey.Close()
    End Sub
    Private Function GetLastExePathinReg(ByVal SystemID As String) As String
        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser
        regKey = regKey.OpenSubKey(SystemID)
        ' A system that has no saved key starts at C:\.
        If IsNothing(regKey) Then
            Return "C:\"
        Else
            GetLastExePathinReg = regKey.GetValue("Path").ToString
            regKey.Close()
        End If
    End Function

    Private Sub btnBrowseSystemFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseSystemFile.Click

        BrowseSystemFiles()
    End Sub

    Private Sub lstSystem_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSystem.SelectedValueChanged
        If cn.Binding Then Exit Sub

        Try
            ' As with the company, an unconvertible selection becomes 0 before the file list is
            ' rebound.
            pCompanySystemID = lstSystem.SelectedValue
        Catch ex As Exception
            pCompanySystemID = 0
        End Try
        Me.RefreshSystemFile()
        Return

    End Sub

    Private Sub lstSystemFile_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSystemFile.SelectedValueChanged
        If cn.Binding Then Exit Sub
        Me.RefreshVersionText()

    End Sub

    ''' <summary>
    ''' The version text is refreshed after each rebind. While cn binds the list, the selection it
    ''' sets afterwards refreshes it (Mono raises this event before the list holds the new rows).
    ''' This overwrites any version text generated for pending files.
    ''' </summary>
    Private Sub lstSystemFile_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSystemFile.DataSourceChanged
        If cn.Binding Then Exit Sub
        Me.RefreshVersionText()
    End Sub

    ''' <summary>
    ''' Each company system keeps at most 3 stored packages: with 2 stored the add goes ahead, and
    ''' with 3 the message is shown and nothing is written. A version text, a system and pending
    ''' files are also required.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim FileCount As Object
        FileCount = cn.ExecuteScaler("select Count(*) from 	___usystemfile where CompanySystemID= " & CInt(lstSystem.SelectedValue))
        If CInt(FileCount) >= 3 Then
            MsgBox("حداكثر تا 3 فايل ميتوان بر روي سرور نگهداري كرد.", vbMsgBoxRight + vbInformation + vbMsgBoxRtlReading, "توجه")
            Return
        End If
        If txtVersion.Text.Trim.Length = 0 Or CDec(lstSystem.SelectedValue) = 0 Then
            Return
        End If
        Dim arr() As Byte
        Dim SystemFileSN As Integer
        If pFileNames Is Nothing OrElse pFileNames.Length = 0 Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Return
        End If
        btnAdd.Enabled = False
        SetWaitCursor()

        ' Every pending file goes into one zip held in arr, which becomes the @ZipFile value.
        ZipToArray(pFileNames, arr, 6)

        ' The four parameters are followed by their values in the same order: key, company system,
        ' version text and zip bytes.
        cn.CallSP("___uSystemFile_Insert", _
                  cn.NewSqlParameter("@SystemFileSN", SqlDbType.Int, 4, ParameterDirection.InputOutput), _
                  New SqlClient.SqlParameter("@CompanySystemID", SqlDbType.Int), _
                  New SqlClient.SqlParameter("@Version", SqlDbType.VarChar, 30), _
                  New SqlClient.SqlParameter("@ZipFile", SqlDbType.Image), _
                  SystemFileSN, _
                  CInt(lstSystem.SelectedValue), _
                  txtVersion.Text, _
                  arr _
                  )
        RefreshSystemFile()
        btnAdd.Enabled = True
        ' Clearing the pending list also unlocks lstSystem.
        Btn_ListClear_Click(Me, EventArgs.Empty)
        lstSystem.Enabled = True
        SetDefaultCursor()

    End Sub
    ''' <summary>
    ''' Asks for confirmation with No as the default button, deletes by SystemFileSN and rebinds the
    ''' list even when the delete failed.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If CDec(lstSystemFile.SelectedValue) = 0 Then
            Return
        End If
        If MessageBox.Show("Current SystemFile will be delete! Are you sure?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Return
        End If
        Dim Cmd As System.Data.SqlClient.SqlCommand
        Dim sSQL As String
        Try
            sSQL = "DELETE FROM ___uSystemFile WHERE SystemFileSN = @SystemFileSN"
            Cmd = cn.NewSqlCommand(sSQL, _
                                  CInt(lstSystemFile.SelectedValue))
            cn.OpenConnection()
            Cmd.ExecuteNonQuery()
            cn.CloseConnection()
        Catch objException As System.Exception
            ShowException(objException, "Delete Failed!")
        End Try
        RefreshSystemFile()

    End Sub

    Private Sub Btn_ListClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ListClear.Click
        ' The DataSource is released first, because the WinForms ListBox does not allow
        ' Items.Clear while it is data-bound.
        lstFileNames.DataSource = Nothing
        lstFileNames.Items.Clear()
        pFileNames = Nothing
        lstSystem.Enabled = True
    End Sub


    Private Sub frmManagement_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' When StrCommandLine is exactly four characters long, closing this form ends the whole
        ' process instead of returning to a caller.
        If StrCommandLine.Length = 4 Then
            System.Diagnostics.Process.GetCurrentProcess.Kill()
            End
        End If

    End Sub


    ''' <summary>
    ''' Loads the stored zip for the selected file and lists its entry names in a right-to-left
    ''' message box titled with the version text; a missing row or a null blob shows nothing.
    ''' </summary>
    Private Sub btnDisplayZipFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayZipFiles.Click
        If CDec(lstSystemFile.SelectedValue) = 0 Then
            Return
        End If
        Dim dv As DataView = cn.NewDataView("SELECT ZipFile FROM ___uSystemFile WHERE SystemFileSN = @SystemFileSN", CInt(lstSystemFile.SelectedValue))
        If dv Is Nothing OrElse dv.Count = 0 OrElse IsDBNull(dv(0)("ZipFile")) Then
            Return
        End If
        Dim sNames As String = ""
        ' The byte array is wrapped in a MemoryStream, so SharpZipLib reads the entries without
        ' writing a temporary file.
        Using aZip As New ICSharpCode.SharpZipLib.Zip.ZipFile(New System.IO.MemoryStream(CType(dv(0)("ZipFile"), Byte())))
            For Each aEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry In aZip
                sNames &= aEntry.Name & vbCrLf
            Next
        End Using
        MsgBox(sNames, MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, txtVersion.Text)
    End Sub

    Private Sub lnkReset_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkReset.LinkClicked
        lblConnectionString.Text = cn.Connection.ConnectionString
    End Sub

    Private Sub btnOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFile.Click
        ofdSource.ShowDialog()
        ' The dialog result is not checked; a non-empty FileName, which can include one left from
        ' an earlier pick, is copied.
        If ofdSource.FileName <> String.Empty Then
            txtScript.Text = ofdSource.FileName
        End If

    End Sub

    Private Sub btnExecution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecution.Click

        ' User, server, database and script are required; the password may be blank.
        If txtUserName.Text = String.Empty Or txtserver.Text = String.Empty Or txtDatabaseName.Text = String.Empty Or txtScript.Text = String.Empty Then
            MessageBox.Show("اطلاعات وارد شده براي اجراي دستورات كافي نيست!", "خطا", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return
        End If

        Try
            ' Each argument is quoted with QuoteArgument so spaces and quotes survive the command
            ' line. osql runs on its own, and the form neither waits for it nor reads its result.
            Dim StartInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo("osql.exe", "-S " & QuoteArgument(txtserver.Text) & " -U " & QuoteArgument(txtUserName.Text) & " -P " & QuoteArgument(txtPassword.Text) & " -d " & QuoteArgument(txtDatabaseName.Text) & " -i   " & QuoteArgument(txtScript.Text) & "  ")
            System.Diagnostics.Process.Start(StartInfo)

        Catch ex As Exception
            MessageBox.Show("اشكال در اجراي برنامه" & ex.Message, "خطا", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Quotes a value for Windows command-line parsing. Backslashes before a quote are doubled and
    ''' the quote is escaped, so a"b becomes "a\"b". Trailing backslashes are doubled so they do not
    ''' escape the closing quote, so C:\dir\ becomes "C:\dir\\".
    ''' </summary>
    Private Function QuoteArgument(ByVal aValue As String) As String
        Dim s As String = System.Text.RegularExpressions.Regex.Replace(aValue, "(\\*)""", "$1$1\""")
        s = System.Text.RegularExpressions.Regex.Replace(s, "(\\+)$", "$1$1")
        Return """" & s & """"
    End Function

End Class
