<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    ''' <summary>
    ''' The path ends in a separator because callers append "PAP.INI" to it directly.
    ''' </summary>
    Private Shared Function TempFolder() As String
        Dim aFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(aFolder)
        Return aFolder
    End Function

    <Fact>
    Public Sub EncodedPasswordReachesTheConnectionStringDecoded()
        ElmeLin.AppPath = TempFolder()
        File.WriteAllLines(ElmeLin.AppPath & "PAP.INI", {"[ServerInfo]", "Server=127.0.0.1,1433", "UserID=sa", "Password=" & ElmeLin.Security.EncodeStr("s3cret"), "Timeout=7"})
        ' OpenForm reads PAP.INI under AppPath and builds cn. The form is disposed at once, since
        ' only the connection string is checked, and it must carry the decoded password.
        ElmeLin.OpenForm({"Frm_GregorianDate"}).Dispose()
        Assert.Equal("Server=127.0.0.1,1433;DataBase=Common;Pwd=s3cret;User ID=sa;Connect Timeout=7", ElmeLin.cn.Connection.ConnectionString)
    End Sub

    <Fact>
    Public Sub TheStartOpensTheFormItsCommandLineNames()
        ElmeLin.AppPath = TempFolder()
        ' The "programmer" argument sets vIsProgrammer. The second start without it must clear the
        ' flag again, not leave it set.
        Using f As Form = ElmeLin.OpenForm({"frmcumulative", "3", "programmer"})
            Assert.IsType(Of ElmeLin.frmcumulative)(f)
            Assert.True(ElmeLin.vIsProgrammer)
        End Using
        Using f As Form = ElmeLin.OpenForm({"Frm_GregorianDate", "3"})
            Assert.IsType(Of ElmeLin.Frm_GregorianDate)(f)
            Assert.False(ElmeLin.vIsProgrammer)
        End Using
    End Sub

    <Fact>
    Public Sub ProfileReadsAndWritesKeys()
        Dim aFile As String = TempFolder() & "PAP.INI"
        ' The lookup ignores key case and trims spaces around both key and value. The same key
        ' under another section is not read.
        File.WriteAllLines(aFile, {"[Other]", "Server=wrong", "[ServerInfo]", "server = 127.0.0.1 ", "Timeout=60"})
        Dim aProfile As New ElmeLin.CProfile(aFile, "ServerInfo")
        Assert.Equal("127.0.0.1", aProfile("Server", ""))
        Assert.Equal("x", aProfile("Password", "x"))
        ' The write reaches the file, so a fresh CProfile reads it back. Changing Section then
        ' switches which section later lookups read.
        aProfile("Password") = "abc"
        Dim aOther As New ElmeLin.CProfile(aFile, "ServerInfo")
        Assert.Equal("abc", aOther("Password", ""))
        aOther.Section = "Other"
        Assert.Equal("wrong", aOther("Server"))
    End Sub

End Class
