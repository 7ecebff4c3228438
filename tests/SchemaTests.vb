Imports System.Data.SqlClient

''' <summary>db/schema.sql, made into a database by the stand-in, read as the forms read it.</summary>
Public Class SchemaTests
    Inherits DbTest

    Public Sub New(ByVal aDb As StandIn)
        MyBase.New(aDb)
    End Sub

    <Fact>
    Public Sub FormsReadEveryViewAndTheProceduresAnswer()
        Using d As New Dialogs(DialogResult.OK)
            ' Each query is one the forms run. A non-null view alone does not prove it ran
            ' cleanly, so errors are checked at the end through d.Texts being empty.
            For Each aSql As String In {"SELECT CompanySN, Name, Arm FROM ___vwCompany ORDER BY Name",
                                        "SELECT * FROM ___vwCompanySystem",
                                        "SELECT * FROM ___vwAlerts_New WHERE UserID = 1", "SELECT * FROM ___vwAlertDetails  WHERE UserID = 1",
                                        "SELECT * FROM ___vwAlerts_New_k  WHERE UserID = 1 order by [نام شرکت] , OrderNo", "SELECT * FROM ___vwAlertDetails_k  WHERE UserID = 1",
                                        "SELECT * FROM _Vw_AlertSupplier_Store  WHERE UserID = 1 order by sName", "SELECT * FROM _Vw_AlertSupplier_Supplier  WHERE UserID = 1",
                                        "SELECT * FROM _Vw_AlertSupplier_Product  WHERE UserID = 1", "Select CompanyId , CompanyName From cumulative_Company",
                                        "Select * from cumulative_SaleFact2", "Select Calcdate, CalcTime From cumulative_SaleFact_RunInfo",
                                        "Select * from cumulative_InvoiceInfo", "Select * from cumulative_ProductMjd", "Select * from v_Users", "Select * from v_Sysdatabase"}
                Assert.NotNull(ElmeLin.cn.NewDataView(aSql))
            Next

            ' Adds two systems for company 49.021, but links user 1 only to system 5. The
            ' procedure must then give exactly one row whose ItemArray is, in order, the company
            ' number, the True flag, the name given for system 5 and 5.
            pDb.Execute("INSERT INTO ___uCompanySystem VALUES (5, 49.021, 1, @p0, 1); INSERT INTO ___uCompanySystem VALUES (6, 49.021, 2, @p1, 1); INSERT INTO ___uUserSystem VALUES (1, 5)", "انبار", "حقوق")
            Dim dvSystems As DataView = ElmeLin.cn.NewDataView("exec ___Sp_CompanySystemUsers @UserID", 1)
            Assert.Equal(1, dvSystems.Count)
            Assert.Equal({49.021D, True, "انبار", 5}, dvSystems(0).Row.ItemArray)

            ' This first insert passes 0 by value, so its generated key is lost. It does, however,
            ' ensure the second row is not the table's only row.
            ElmeLin.cn.CallSPByRef("___uSystemFile_Insert", {ElmeLin.cn.NewSqlParameter("@SystemFileSN", SqlDbType.Int, 4, ParameterDirection.InputOutput), New SqlParameter("@CompanySystemID", SqlDbType.Int), New SqlParameter("@Version", SqlDbType.VarChar, 30), New SqlParameter("@ZipFile", SqlDbType.Image)}, 0, 5, "1405/09/24 10:00", New Byte() {1})
            Dim aNew As Object = 0
            ' Here aNew is passed as a variable, so CallSPByRef writes the InputOutput
            ' @SystemFileSN back into it. It must equal the largest SystemFileSN, the row just
            ' inserted.
            ElmeLin.cn.CallSPByRef("___uSystemFile_Insert", {ElmeLin.cn.NewSqlParameter("@SystemFileSN", SqlDbType.Int, 4, ParameterDirection.InputOutput), New SqlParameter("@CompanySystemID", SqlDbType.Int), New SqlParameter("@Version", SqlDbType.VarChar, 30), New SqlParameter("@ZipFile", SqlDbType.Image)}, aNew, 5, "1405/09/25 10:00", New Byte() {2})
            Assert.Equal(CInt(ElmeLin.cn.ExecuteScaler("SELECT max(SystemFileSN) FROM ___uSystemFile")), aNew)

            pDb.Execute("INSERT INTO ___uBackupPath VALUES (@p0, @p1, @p2, @p3)", "SALEMIS", "1405/09/24", "/backup/salemis.bak", "/backup/salemis.log")
            Dim aBak As String = "", aLog As String = ""
            ' ReadBackUppath fills aBak and aLog by reference from the row keyed by the name
            ' passed in.
            ElmeLin.cn.ReadBackUppath("SALEMIS", aBak, aLog)
            Assert.Equal({"/backup/salemis.bak", "/backup/salemis.log"}, {aBak, aLog})
            Assert.Empty(d.Texts)
        End Using
    End Sub

End Class
