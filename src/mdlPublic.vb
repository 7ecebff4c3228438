Module mdlPublic

    Public cn As CConnection
    Public CnAlerts As CConnection
    Public AppPath As String
    Public StrCommandLine As String = ""
    Public vIsProgrammer As Boolean
    Public Flg_ShowAlert As Boolean
    Public Flg_ShowAlertPos As Boolean
    Public CumulativeFirstInitialize As Boolean
    Public ColumnString As String

    ''' <summary>
    ''' The command line is: form name (frmManagement when none), user id (1 when none), and
    ''' "programmer" for a user who may change logos and versions.
    ''' </summary>
    Public Sub Main()
        StrCommandLine = Command()
        AppPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & System.IO.Path.DirectorySeparatorChar
        ' HKCU\SOFTWARE, which Windows always has and a new Mono registry lacks.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE").Close()
        Dim f As Form = OpenForm(Split(StrCommandLine.Trim))
        Try
            Application.Run(f)
        Catch ex As ObjectDisposedException When f.IsDisposed
            ' Mono: a form that closes itself while it loads (an alert form with no alerts) ends here.
        End Try
    End Sub

    ''' <summary>
    ''' Opens the connections from [ServerInfo] of PAP.INI and makes the form that aArgs names.
    ''' </summary>
    Public Function OpenForm(ByVal aArgs() As String) As Form
        Dim aProfile As New CProfile(AppPath & "PAP.INI", "ServerInfo")
        Dim aConnectionString As String = "Server=<Server>;DataBase=Common;Pwd=<PWD>;User ID=<UserID>;Connect Timeout=<Timeout>"
        aConnectionString = aConnectionString.Replace("<Server>", aProfile("Server", ""))
        aConnectionString = aConnectionString.Replace("<PWD>", tpDecodeStr_(aProfile("Password", "")))
        aConnectionString = aConnectionString.Replace("<UserID>", aProfile("UserID", ""))
        aConnectionString = aConnectionString.Replace("<Timeout>", aProfile("Timeout", "60"))
        cn = New CConnection(aConnectionString)
        CnAlerts = New CConnection(aConnectionString)

        Dim aUserID As Integer = 1
        If aArgs.Length > 1 Then aUserID = CInt(aArgs(1))
        vIsProgrammer = aArgs.Length > 2 AndAlso aArgs(2) = "programmer"

        Select Case aArgs(0)
            Case "frmAlerts"
                Dim f As New frmAlerts
                f.UserID = aUserID
                f.CreateDataSet()
                Flg_ShowAlert = True
                Return f
            Case "frmAlertsPos"
                Dim f As New frmAlertsPos
                f.UserID = aUserID
                f.CreateDataSet()
                Flg_ShowAlertPos = True
                Return f
            Case "frmAlertPOSSupplier"
                Dim f As New frmAlertPOSSupplier
                f.UserID = aUserID
                f.CreateDataSet()
                Return f
            Case "frmcumulative"
                Return New frmcumulative
            Case "Frm_GregorianDate"
                Return New Frm_GregorianDate
            Case Else
                Dim f As New frmManagement
                f.pUserID = aUserID
                ' The company that the company box lists first (its query orders by Name); 0 with none.
                ' Asked on a connection of its own: cn stays unopened, so Load shows its whole string.
                Dim aFirst As Object = New CConnection(aConnectionString).ExecuteScaler("SELECT TOP 1 CompanySN FROM ___vwCompany ORDER BY Name")
                f.CmbSelectedvalue = If(aFirst.ToString = "", f.pCompanyID, aFirst)
                Return f
        End Select
    End Function

    Public Function tpDecodeStr_(ByVal aStr As String) As String
        Return DecodeStr(aStr)
    End Function

    Public Sub ShowException(ByVal ex As Exception, ByVal aTitle As String)
        MsgBox(ex.Message, MsgBoxStyle.Critical, aTitle)
    End Sub

    Public Sub SetWaitCursor()
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub SetDefaultCursor()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the image bytes of column Arm of row aIndex; no image for no row or no bytes.
    ''' </summary>
    Public Sub DisplayArm(ByVal aIndex As Integer, ByVal aDataView As DataView, ByVal aPictureBox As PictureBox)
        aPictureBox.Image = Nothing
        If aIndex < 0 OrElse aDataView Is Nothing OrElse aIndex >= aDataView.Count Then Return
        If IsDBNull(aDataView(aIndex)("Arm")) Then Return
        aPictureBox.Image = Image.FromStream(New System.IO.MemoryStream(CType(aDataView(aIndex)("Arm"), Byte())))
    End Sub

    ''' <summary>
    ''' Zips the files, each entry named by its file name, at aLevel (0 to 9) into aArray.
    ''' </summary>
    Public Sub ZipToArray(ByVal aFileNames() As String, ByRef aArray() As Byte, ByVal aLevel As Integer)
        Dim aStream As New System.IO.MemoryStream
        Using aZip As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(aStream)
            aZip.SetLevel(aLevel)
            For Each aFileName As String In aFileNames
                aZip.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry(System.IO.Path.GetFileName(aFileName)))
                Dim aBytes() As Byte = System.IO.File.ReadAllBytes(aFileName)
                aZip.Write(aBytes, 0, aBytes.Length)
                aZip.CloseEntry()
            Next
        End Using
        aArray = aStream.ToArray()
    End Sub

End Module
