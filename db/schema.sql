-- The database of ElmeLin: the tables, views and procedures that the program's code names, in
-- T-SQL that SQL Server accepts and the stand-in (stubs/SqlServer) runs. Batches end at GO lines.
-- The alert tables start with the columns that the alert forms show.

CREATE TABLE ___uCompany (CompanySN decimal(18,3) NOT NULL PRIMARY KEY, Name nvarchar(100) NULL, Arm image NULL)
GO
CREATE VIEW ___vwCompany AS SELECT CompanySN, Name, Arm FROM ___uCompany
GO
CREATE TABLE ___uCompanySystem (CompanySystemSN int NOT NULL PRIMARY KEY, CompanyID decimal(18,3) NOT NULL, SystemID int NOT NULL, SystemSharh nvarchar(100) NULL, SystemEnabled bit NOT NULL)
GO
CREATE VIEW ___vwCompanySystem AS SELECT CompanySystemSN, CompanyID, SystemID, SystemSharh, SystemEnabled FROM ___uCompanySystem
GO
CREATE TABLE ___uUserSystem (UserID int NOT NULL, CompanySystemID int NOT NULL, PRIMARY KEY (UserID, CompanySystemID))
GO
CREATE TABLE ___uSystemFile (SystemFileSN int IDENTITY(1,1) PRIMARY KEY, CompanySystemID int NOT NULL, Version varchar(30) NOT NULL, ZipFile image NULL)
GO
CREATE PROCEDURE ___Sp_CompanySystemUsers @UserID int AS
SELECT cs.CompanyID, cs.SystemEnabled, cs.SystemSharh, cs.CompanySystemSN
FROM ___uCompanySystem cs INNER JOIN ___uUserSystem us ON us.CompanySystemID = cs.CompanySystemSN
WHERE us.UserID = @UserID;
GO
CREATE PROCEDURE ___uSystemFile_Insert @SystemFileSN int OUTPUT, @CompanySystemID int, @Version varchar(30), @ZipFile image AS
INSERT INTO ___uSystemFile (CompanySystemID, Version, ZipFile) VALUES (@CompanySystemID, @Version, @ZipFile);
SET @SystemFileSN = SCOPE_IDENTITY();
GO
CREATE TABLE ___Alerts_Readfrominifile (ReadFromInifile bit NULL)
GO
CREATE TABLE ___vwAlerts_New ([عنوان هشدار] nvarchar(200) NULL, DetailCount int NULL, TimeDate nvarchar(30) NULL, AlertSN int NOT NULL PRIMARY KEY, UserID int NOT NULL, CompanySystemID int NULL, Color varchar(30) NULL, Caption1 nvarchar(100) NULL, Caption2 nvarchar(100) NULL, Caption3 nvarchar(100) NULL, Caption4 nvarchar(100) NULL, Caption5 nvarchar(100) NULL, Caption6 nvarchar(100) NULL, Caption7 nvarchar(100) NULL, Caption8 nvarchar(100) NULL, Caption9 nvarchar(100) NULL, Caption10 nvarchar(100) NULL, Width1 int NULL, Width2 int NULL, Width3 int NULL, Width4 int NULL, Width5 int NULL, Width6 int NULL, Width7 int NULL, Width8 int NULL, Width9 int NULL, Width10 int NULL)
GO
CREATE TABLE ___vwAlertDetails (AlertID int NOT NULL, UserID int NOT NULL, Field1 nvarchar(200) NULL, Field2 nvarchar(200) NULL, Field3 nvarchar(200) NULL, Field4 nvarchar(200) NULL, Field5 nvarchar(200) NULL, Field6 nvarchar(200) NULL, Field7 nvarchar(200) NULL, Field8 nvarchar(200) NULL, Field9 nvarchar(200) NULL, Field10 nvarchar(200) NULL)
GO
CREATE TABLE ___vwAlerts_New_k ([نام شرکت] nvarchar(100) NULL, [عنوان هشدار] nvarchar(200) NULL, DetailCount int NULL, TimeDate nvarchar(30) NULL, SumCount decimal(18,0) NULL, SumRial decimal(18,0) NULL, a_Count decimal(18,0) NULL, a_Rial decimal(18,0) NULL, g_Count decimal(18,0) NULL, g_Rial decimal(18,0) NULL, AlertSN int NOT NULL PRIMARY KEY, UserID int NOT NULL, CompanySystemID int NULL, OrderNo int NULL, Color varchar(30) NULL, Caption1 nvarchar(100) NULL, Caption2 nvarchar(100) NULL, Caption3 nvarchar(100) NULL, Caption4 nvarchar(100) NULL, Caption5 nvarchar(100) NULL, Caption6 nvarchar(100) NULL, Caption7 nvarchar(100) NULL, Caption8 nvarchar(100) NULL, Caption9 nvarchar(100) NULL, Caption10 nvarchar(100) NULL, Caption11 nvarchar(100) NULL, Caption12 nvarchar(100) NULL, Width1 int NULL, Width2 int NULL, Width3 int NULL, Width4 int NULL, Width5 int NULL, Width6 int NULL, Width7 int NULL, Width8 int NULL, Width9 int NULL, Width10 int NULL, Width11 int NULL, Width12 int NULL)
GO
CREATE TABLE ___vwAlertDetails_k (Field1 nvarchar(200) NULL, Field2 nvarchar(200) NULL, Field3 bigint NULL, Field4 bigint NULL, Field5 nvarchar(200) NULL, Field6 nvarchar(200) NULL, Field7 nvarchar(200) NULL, Field8 nvarchar(200) NULL, Field9 nvarchar(200) NULL, Field10 nvarchar(200) NULL, Field11 nvarchar(200) NULL, Field12 nvarchar(200) NULL, AlertID int NOT NULL, UserID int NOT NULL)
GO
CREATE TABLE _Vw_AlertSupplier_Store (Userid int NOT NULL, sName nvarchar(100) NULL, AlertDate nvarchar(30) NULL, CountAlert int NULL, SumMojoodiGhati decimal(18,0) NULL, SumMojoodiAmani decimal(18,0) NULL, SumBuyPriceMojoodiGhati decimal(18,0) NULL, SumBuyPriceMojoodiAmani decimal(18,0) NULL, Color varchar(30) NULL)
GO
CREATE TABLE _Vw_AlertSupplier_Supplier (UserID int NOT NULL, sName nvarchar(100) NULL, Storeid int NULL, peymankar nvarchar(100) NULL, Noegharardad nvarchar(50) NULL, SumMojoodi decimal(18,0) NULL, SumBuyPriceMojoodi decimal(18,0) NULL, CountProduct int NULL)
GO
CREATE TABLE _Vw_AlertSupplier_Product (UserID int NOT NULL, sName nvarchar(100) NULL, Storeid int NULL, peymankar nvarchar(100) NULL, Noegharardad nvarchar(50) NULL, GorooheKala nvarchar(100) NULL, KalaSn int NULL, KalaCode nvarchar(30) NULL, KalaName nvarchar(200) NULL, Mojoodi decimal(18,0) NULL, Matloob decimal(18,0) NULL, I10 decimal(18,0) NULL, I20 decimal(18,0) NULL, I30 decimal(18,0) NULL, di decimal(18,0) NULL, BuyPriceMojoodi decimal(18,0) NULL)
GO
CREATE TABLE cumulative_Company (CompanyId decimal(18,3) NOT NULL PRIMARY KEY, CompanyName nvarchar(100) NULL)
GO
CREATE TABLE cumulative_SaleFact2 (CompanyName nvarchar(100) NULL, CityName nvarchar(100) NULL, TypeName nvarchar(100) NULL, PtypeDesc nvarchar(100) NULL, typeCode int NULL, OAmount_Last decimal(18,3) NULL, OAmount_Current decimal(18,3) NULL, NetPrice_OAmount_Last decimal(18,0) NULL, NetPrice_OAmount_Current decimal(18,0) NULL, GrassWeight_Last decimal(18,3) NULL, GrassWeight_Current decimal(18,3) NULL, NetWeight_Last decimal(18,3) NULL, NetWeight_Current decimal(18,3) NULL)
GO
CREATE TABLE cumulative_SaleFact_RunInfo (Calcdate nvarchar(10) NULL, CalcTime nvarchar(8) NULL)
GO
CREATE TABLE cumulative_InvoiceInfo (OrderDate nvarchar(7) NULL, CompanyName nvarchar(100) NULL, CityName nvarchar(100) NULL, InvoiceCount int NULL, Customer_InvoiceCount int NULL, Avg_Of_InvoiceRow decimal(18,2) NULL, Avg_Of_Ptype_InvoiceRow decimal(18,2) NULL)
GO
CREATE TABLE cumulative_ProductMjd (ProductCode nvarchar(30) NULL, ProductName nvarchar(200) NULL, CompanyName nvarchar(100) NULL, CityName nvarchar(100) NULL, Mjd decimal(18,3) NULL)
GO
CREATE TABLE v_Users (userid int NOT NULL PRIMARY KEY, username nvarchar(100) NULL)
GO
CREATE TABLE ___uBackupPath (DB nvarchar(128) NOT NULL PRIMARY KEY, LastBackUp nvarchar(30) NULL, BakPath varchar(260) NULL, LogPath varchar(260) NULL)
GO
CREATE VIEW v_Sysdatabase AS SELECT DB, LastBackUp FROM ___uBackupPath
GO
CREATE PROCEDURE dbo.Sp_Getphysical_device_name @dbname nvarchar(128), @physical_device_name_Bak varchar(8000) OUTPUT, @physical_device_name_Log varchar(8000) OUTPUT AS
SELECT @physical_device_name_Bak = BakPath, @physical_device_name_Log = LogPath FROM ___uBackupPath WHERE DB = @dbname;
GO
