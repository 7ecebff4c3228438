Imports System.Data.SqlClient

''' <summary>The program's database calls (CConnection) against the SQL Server stand-in.</summary>
Public Class SqlServerTests
    Implements IClassFixture(Of StandIn)

    Private ReadOnly pDb As StandIn

    Public Sub New(ByVal aDb As StandIn)
        pDb = aDb
        aDb.Reset()
    End Sub

    <Fact>
    Public Sub DataViewKeepsBracketedPersianAliasAndDecimalScale()
        pDb.Execute("INSERT INTO ___uCompany (CompanySN, Name) VALUES (@p0, @p1)", 49.021D, "شركت الف")
        Dim dv As DataView = ElmeLin.cn.NewDataView("SELECT CompanySN, Name As [نام شركت] FROM ___vwCompany with(Nolock) WHERE CompanySN = @p", 49.021D)
        Assert.Equal(49.021D, dv(0)("CompanySN"))
        Assert.Equal("شركت الف", dv(0)("نام شركت"))
    End Sub

    <Fact>
    Public Sub ScalarOfIsnullOverTopSubquery()
        Dim aSql As String = "Select Isnull((Select Top 1 Isnull(ReadFromInifile,0) from ___Alerts_Readfrominifile),0)"
        Assert.Equal(0, CInt(ElmeLin.cn.ExecuteScaler(aSql)))
        pDb.Execute("INSERT INTO ___Alerts_Readfrominifile (ReadFromInifile) VALUES (1)")
        Assert.Equal(1, CInt(ElmeLin.cn.ExecuteScaler(aSql)))
        pDb.Execute("DELETE FROM ___Alerts_Readfrominifile")
    End Sub

    <Fact>
    Public Sub PersianVarcharAndImageBytesRoundTrip()
        Dim aBytes(20000) As Byte
        aBytes(0) = 7 : aBytes(20000) = 9
        pDb.Execute("INSERT INTO ___uCompany (Arm, CompanySN, Name) VALUES (@NewNalue, @PKValue, @Name)", aBytes, "3.5", "كارخانه ي شيريني")
        Dim dv As DataView = ElmeLin.cn.NewDataView("SELECT Name, Arm FROM ___uCompany WHERE CompanySN = @PKValue", "3.5")
        Assert.Equal("كارخانه ي شيريني", dv(0)("Name"))
        Assert.Equal(aBytes, CType(dv(0)("Arm"), Byte()))
    End Sub

    <Fact>
    Public Sub StoredProcedureGivesOutputAndReturnValue()
        pDb.Execute("CREATE PROCEDURE ___Test_Double @x int, @y int OUTPUT AS SET @y = @x * 2; RETURN @x + 1")
        Dim aOutput As Object = Nothing
        Dim aReturn As Integer = ElmeLin.cn.CallSPByRef("___Test_Double", {New SqlParameter("@x", SqlDbType.Int), ElmeLin.cn.NewSqlParameter("@y", SqlDbType.Int, 4, ParameterDirection.Output)}, 21, aOutput)
        Assert.Equal(42, aOutput)
        Assert.Equal(22, aReturn)
    End Sub

    <Fact>
    Public Sub FailingStatementReachesShowException()
        Using d As New Dialogs(DialogResult.OK)
            ElmeLin.cn.CallSP("___NoSuchProcedure")
            Assert.StartsWith("CallSP ERROR: Could not find stored procedure", Assert.Single(d.Texts))
        End Using
        Assert.Equal(1, CInt(ElmeLin.cn.ExecuteScaler("SELECT 1")))
    End Sub

End Class
