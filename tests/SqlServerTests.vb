Imports System.Data.SqlClient

''' <summary>The program's database calls (CConnection) against the SQL Server stand-in.</summary>
Public Class SqlServerTests
    Inherits DbTest

    Public Sub New(ByVal aDb As StandIn)
        MyBase.New(aDb)
    End Sub

    <Fact>
    Public Sub DataViewKeepsBracketedPersianAliasAndDecimalScale()
        pDb.Execute("INSERT INTO ___uCompany (CompanySN, Name) VALUES (@p0, @p1)", 49.021D, "شركت الف")
        ' The decimal 49.021D is both stored and used as the filter, so a match proves the scale
        ' survives the round trip. The bracketed alias holding non-ASCII letters and a space must
        ' come back as the exact column name.
        Dim dv As DataView = ElmeLin.cn.NewDataView("SELECT CompanySN, Name As [نام شركت] FROM ___vwCompany with(Nolock) WHERE CompanySN = @p", 49.021D)
        Assert.Equal(49.021D, dv(0)("CompanySN"))
        Assert.Equal("شركت الف", dv(0)("نام شركت"))
    End Sub

    <Fact>
    Public Sub ScalarOfIsnullOverTopSubquery()
        ' The outer Isnull covers an empty table, where the subquery yields NULL and the result is
        ' 0. The DELETE at the end empties the table again, since the fixture's database is shared
        ' by every test in this class.
        Dim aSql As String = "Select Isnull((Select Top 1 Isnull(ReadFromInifile,0) from ___Alerts_Readfrominifile),0)"
        Assert.Equal(0, CInt(ElmeLin.cn.ExecuteScaler(aSql)))
        pDb.Execute("INSERT INTO ___Alerts_Readfrominifile (ReadFromInifile) VALUES (1)")
        Assert.Equal(1, CInt(ElmeLin.cn.ExecuteScaler(aSql)))
        pDb.Execute("DELETE FROM ___Alerts_Readfrominifile")
    End Sub

    <Fact>
    Public Sub PersianVarcharAndImageBytesRoundTrip()
        ' The array has 20001 bytes (indices 0 to 20000). Marking the first and last bytes shows
        ' neither end is cut off. The parameters are not named @p0, @p1 and so on, and the values
        ' are given in the order the names appear. CompanySN is passed as the string "3.5" in both
        ' the insert and the lookup.
        Dim aBytes(20000) As Byte
        aBytes(0) = 7 : aBytes(20000) = 9
        pDb.Execute("INSERT INTO ___uCompany (Arm, CompanySN, Name) VALUES (@NewNalue, @PKValue, @Name)", aBytes, "3.5", "كارخانه ي شيريني")
        Dim dv As DataView = ElmeLin.cn.NewDataView("SELECT Name, Arm FROM ___uCompany WHERE CompanySN = @PKValue", "3.5")
        Assert.Equal("كارخانه ي شيريني", dv(0)("Name"))
        Assert.Equal(aBytes, CType(dv(0)("Arm"), Byte()))
    End Sub

    <Fact>
    Public Sub StoredProcedureGivesOutputAndReturnValue()
        ' The procedure sets @y to twice @x and returns @x + 1, so 21 must give output 42 and
        ' return value 22. The values follow the parameter array in the same order; the Output
        ' parameter is written back into aOutput, and the function's result is the RETURN value.
        pDb.Execute("CREATE PROCEDURE ___Test_Double @x int, @y int OUTPUT AS SET @y = @x * 2; RETURN @x + 1")
        Dim aOutput As Object = Nothing
        Dim aReturn As Integer = ElmeLin.cn.CallSPByRef("___Test_Double", {New SqlParameter("@x", SqlDbType.Int), ElmeLin.cn.NewSqlParameter("@y", SqlDbType.Int, 4, ParameterDirection.Output)}, 21, aOutput)
        Assert.Equal(42, aOutput)
        Assert.Equal(22, aReturn)
    End Sub

    <Fact>
    Public Sub FailingStatementReachesShowException()
        Using d As New Dialogs(DialogResult.OK)
            ' A missing procedure must not throw. Its server message must reach ShowException as
            ' exactly one dialog text beginning with "CallSP ERROR:", and a plain query afterwards
            ' must still work on the same connection.
            ElmeLin.cn.CallSP("___NoSuchProcedure")
            Assert.StartsWith("CallSP ERROR: Could not find stored procedure", Assert.Single(d.Texts))
        End Using
        Assert.Equal(1, CInt(ElmeLin.cn.ExecuteScaler("SELECT 1")))
    End Sub

    <Fact>
    Public Sub ReadersAdaptersAndListsComeThroughCConnection()
        Using d As New Dialogs(DialogResult.OK)
            pDb.Execute("INSERT INTO v_Users VALUES (1, @p0); INSERT INTO v_Users VALUES (2, @p1); INSERT INTO v_Users VALUES (3, @p2)", "مريم", "علي", "رضا")
            pDb.Execute("INSERT INTO ___uBackupPath VALUES (@p0, @p1, @p2, @p3)", "Common", "1405/09/20", "/b/c.bak", "/b/c.log")
            pDb.Execute("CREATE PROCEDURE ___Test_Users @min int AS SELECT userid, username FROM v_Users WHERE userid >= @min ORDER BY userid")

            Dim aReturn As Integer
            ' This overload returns an open reader, which the Using disposes. With @min = 2, the
            ' ordered result gives users 2 and 3 only.
            Using aReader As SqlDataReader = ElmeLin.cn.CallSP("___Test_Users", aReturn, New SqlParameter("@min", SqlDbType.Int), 2)
                Dim aNames As New List(Of String)
                While aReader.Read()
                    aNames.Add(aReader.GetString(1))
                End While
                Assert.Equal({"علي", "رضا"}, aNames)
            End Using

            Dim ds As New DataSet
            ' The adapter fills a table named TBL in the DataSet passed in.
            ElmeLin.cn.NewSqldataAdapter("SELECT userid FROM v_Users", ds)
            Assert.Equal(3, ds.Tables("TBL").Rows.Count)

            Dim aOpened As Boolean
            Dim aDr As SqlDataReader = Nothing
            ' aOpened reports whether the connection was opened for the reader. The caller closes
            ' both the reader and the connection afterwards.
            ElmeLin.cn.NewSqldataReader("SELECT username FROM v_Users WHERE userid = 3", aOpened, aDr)
            Assert.True(aOpened AndAlso aDr.Read())
            Assert.Equal("رضا", aDr(0))
            aDr.Close()
            ElmeLin.cn.CloseConnection()

            Dim dsUsers As New DataSet
            ' The where clause is appended to the user query, and the result exposes the names in
            ' a column called Name.
            ElmeLin.cn.Fill_DsPersonel(New ComboBox, dsUsers, "Where userid > 1")
            Assert.Equal({"علي", "رضا"}, dsUsers.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("Name")))

            Dim lst As New CheckedListBox
            ' Each backup row becomes a ClsCmb whose ID is the name and whose ToString is the
            ' date.
            ElmeLin.cn.LoadLstBackUp(lst)
            Dim aItem As ElmeLin.ClsCmb = lst.Items(0)
            Assert.Equal({"Common", "1405/09/20"}, {aItem.ID, aItem.ToString})
            Assert.Empty(d.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub BindComponentTakesATableOrAQueryAndKeepsTheSelection()
        ' Ids run 3, 4, 5 while the names sort in a different order, so the order of the items
        ' shows which column the table form sorts by.
        pDb.Execute("INSERT INTO cumulative_Company VALUES (3, @p0); INSERT INTO cumulative_Company VALUES (4, @p1); INSERT INTO cumulative_Company VALUES (5, @p2)", "ج", "الف", "ب")
        Dim cmb As New ComboBox, lst As New ListBox
        Using f As New Form
            f.Controls.AddRange({cmb, lst})
            ' A bare name is a table, listed by the display column; anything else is the query.
            ElmeLin.cn.BindComponent(cmb, "cumulative_Company", "CompanyName", "CompanyId")
            Assert.Equal({"الف", "ب", "ج"}, cmb.Items.Cast(Of DataRowView).Select(Function(r) r("CompanyName")))
            Assert.Equal(0, cmb.SelectedIndex)
            ' The trailing 3 binds to @p, leaving ids 4 and 5.
            ElmeLin.cn.BindComponent(lst, "SELECT CompanyId, CompanyName FROM cumulative_Company WHERE CompanyId > @p ORDER BY CompanyId", "CompanyName", "CompanyId", 3)
            Assert.Equal({"الف", "ب"}, lst.Items.Cast(Of DataRowView).Select(Function(r) r("CompanyName")))

            ' The selection is kept through a rebind, and held to the last row when the list shrinks.
            cmb.SelectedIndex = 2
            ElmeLin.cn.BindComponent(cmb, "cumulative_Company", "CompanyName", "CompanyId")
            Assert.Equal(2, cmb.SelectedIndex)
            lst.SelectedIndex = 1
            ' With @p = 4 only id 5 remains, so the previous index 1 is past the end and is held
            ' to 0, the last row. SelectedValue comes back as a decimal, hence CDec.
            ElmeLin.cn.BindComponent(lst, "SELECT CompanyId, CompanyName FROM cumulative_Company WHERE CompanyId > @p ORDER BY CompanyId", "CompanyName", "CompanyId", 4)
            Assert.Equal(0, lst.SelectedIndex)
            Assert.Equal(5D, CDec(lst.SelectedValue))
        End Using
    End Sub

End Class
