-- ITS.sql: schema of the ITS / ITS-Demo databases (MariaDB dialect, run with sql_mode=MSSQL). SPLIT: cut the file at every line holding only GO;
-- send each piece as one command text (a piece may hold several ;-separated statements; procedure bodies end at their GO). No DELIMITER, no at-sign, question mark or apostrophe anywhere outside string literals.
-- Loaded by the SQL Server stand-in (stubs/SqlServer) on sp_attach_db into the new, current database. Column order = the CreateDataTable order of 001
-- (SELECT * is read by position). Money = decimal(19,4), other decimals = decimal(18,4), Boolean = tinyint(1), Byte = tinyint unsigned.
-- Needs a server started with lower_case_table_names=1 (006 reads tblconfig). Procedure parameters carry the T-SQL names without the at-sign,
-- in the order the program writes them, so EXEC X at-name=value,... maps to CALL X(...) or to a MySqlConnector StoredProcedure command.
-- Every NOT NULL column has a default, so the data adapters may insert only the columns they bind. Dates default to 2000-01-01, the no-date value of the code.

CREATE TABLE tblBid (
  Bid_ID int NOT NULL AUTO_INCREMENT PRIMARY KEY, Company_ID int NOT NULL DEFAULT 0,
  FromLocation varchar(50) NULL DEFAULT '', ToLocation varchar(50) NULL DEFAULT '',
  BidDate datetime NOT NULL DEFAULT '2000-01-01', Comment varchar(25) NULL DEFAULT '',
  Verify1 varchar(3) NULL DEFAULT '', Verify2 varchar(3) NULL DEFAULT '', Verify3 varchar(3) NULL DEFAULT '',
  BasePrices tinyint(1) NOT NULL DEFAULT 0, LastActivity varchar(4) NULL DEFAULT '', Discount tinyint(1) NOT NULL DEFAULT 0,
  JobNum varchar(10) NULL DEFAULT '', PONum varchar(10) NULL DEFAULT '');

CREATE TABLE tblBid_Detail (
  Bid_Detail_ID int NOT NULL AUTO_INCREMENT PRIMARY KEY, Bid_ID int NOT NULL DEFAULT 0, Type varchar(15) NULL DEFAULT '',
  MaterialRate decimal(19,4) NOT NULL DEFAULT 0, Rate2 decimal(19,4) NULL, Miles int NOT NULL DEFAULT 0,
  DriverRate decimal(19,4) NOT NULL DEFAULT 0, MaterialCode int NOT NULL DEFAULT 0, TruckRate decimal(19,4) NOT NULL DEFAULT 0,
  OTRate decimal(19,4) NOT NULL DEFAULT 0, BrokerRate decimal(19,4) NOT NULL DEFAULT 0, TaxTrucking tinyint(1) NULL,
  MaterialRateUnit varchar(10) NULL DEFAULT '', DriverRateUnit varchar(10) NULL DEFAULT '', TruckRateUnit varchar(10) NULL DEFAULT '',
  OTRateUnit varchar(10) NULL DEFAULT '', BrokerRateUnit varchar(10) NULL DEFAULT '');

CREATE TABLE tblConfig (
  Config_ID int NOT NULL PRIMARY KEY, TitleOfCompany varchar(50) NULL DEFAULT '', Address1 varchar(50) NULL DEFAULT '',
  Address2 varchar(50) NULL DEFAULT '', CityStateZip varchar(50) NULL DEFAULT '',
  CheckbookBalance decimal(19,4) NOT NULL DEFAULT 0, SecondBalance decimal(19,4) NOT NULL DEFAULT 0, PayrollBalance decimal(19,4) NOT NULL DEFAULT 0,
  CreditInvoice int NOT NULL DEFAULT 0, InvoiceNumber int NOT NULL DEFAULT 0, MonthEndDate datetime NOT NULL DEFAULT '2000-01-01',
  NonTaxableSales varchar(10) NULL DEFAULT '', TaxableSales varchar(10) NULL DEFAULT '', SalesTaxPayable varchar(10) NULL DEFAULT '',
  PurchasesAccount varchar(10) NULL DEFAULT '', RetainedEarnings varchar(10) NULL DEFAULT '', Cash varchar(10) NULL DEFAULT '',
  Secondary varchar(10) NULL DEFAULT '', Payroll varchar(10) NULL DEFAULT '', FiscalYearBegins tinyint unsigned NOT NULL DEFAULT 1,
  SeperateCheckbooks tinyint(1) NOT NULL DEFAULT 0, MtdYtd varchar(3) NULL DEFAULT '', FuelSurcharge decimal(18,4) NOT NULL DEFAULT 0,
  SurchargeDescription varchar(50) NULL DEFAULT '', Phone varchar(28) NULL DEFAULT '', Fax varchar(28) NULL DEFAULT '',
  EMail varchar(75) NULL DEFAULT '', Website varchar(100) NULL DEFAULT '', AccountingSoftware tinyint unsigned NOT NULL DEFAULT 0,
  LicenseKey varchar(16) NULL DEFAULT '', LicenseTime datetime NULL, Tax1Label varchar(50) NULL DEFAULT '',
  Tax2Label varchar(50) NULL DEFAULT '', Tax1Percent decimal(18,4) NOT NULL DEFAULT 0, Tax2Percent decimal(18,4) NOT NULL DEFAULT 0);

CREATE TABLE tblCust (
  Company_ID int NOT NULL AUTO_INCREMENT PRIMARY KEY, Company varchar(30) NULL DEFAULT '', Address1 varchar(25) NULL DEFAULT '',
  Address2 varchar(25) NULL DEFAULT '', City varchar(20) NULL DEFAULT '', State varchar(2) NULL DEFAULT '',
  Zip varchar(10) NULL DEFAULT '', Phone varchar(14) NULL DEFAULT '', TaxNumber varchar(12) NULL DEFAULT '',
  ARContact varchar(15) NULL DEFAULT '', SurchargeExempt tinyint(1) NOT NULL DEFAULT 0, Fax varchar(14) NULL DEFAULT '',
  NonTaxableCode char(1) NULL DEFAULT '', ReasonForCode varchar(20) NULL DEFAULT '', LastInvoiceDate datetime NOT NULL DEFAULT '2000-01-01',
  FuelSurcharge decimal(19,4) NOT NULL DEFAULT 0, AccountOpenedDate datetime NOT NULL DEFAULT '2000-01-01',
  HighestBalance decimal(19,4) NOT NULL DEFAULT 0, AverageDaysToPayInvoice int NOT NULL DEFAULT 0, InvoiceCount int NOT NULL DEFAULT 0,
  OpeningBalance decimal(19,4) NOT NULL DEFAULT 0);

CREATE TABLE tblDriver (
  Driver_ID int NOT NULL AUTO_INCREMENT PRIMARY KEY, FirstName varchar(15) NULL DEFAULT '', LastName varchar(25) NULL DEFAULT '',
  Percentage decimal(18,4) NOT NULL DEFAULT 0, Address varchar(30) NULL DEFAULT '', City varchar(30) NULL DEFAULT '',
  State varchar(2) NULL DEFAULT '', Zip varchar(10) NULL DEFAULT '', License varchar(17) NULL DEFAULT '',
  BirthDate datetime NOT NULL DEFAULT '2000-01-01', DateofHire datetime NOT NULL DEFAULT '2000-01-01', TerminationDate datetime NOT NULL DEFAULT '2000-01-01',
  PayScale decimal(18,4) NOT NULL DEFAULT 0, BrokerPercentage decimal(18,4) NOT NULL DEFAULT 0, NewPercent decimal(18,4) NOT NULL DEFAULT 0,
  NonEmployee tinyint(1) NOT NULL DEFAULT 0, Broker tinyint(1) NOT NULL DEFAULT 0, DispatchCode varchar(2) NULL DEFAULT '',
  DispatchName varchar(5) NULL DEFAULT '', HourlyRate decimal(19,4) NOT NULL DEFAULT 0, TruckNum varchar(4) NULL DEFAULT '');

CREATE TABLE tblGLAccounts (
  AccountID int NOT NULL PRIMARY KEY, AccountDescription varchar(25) NULL DEFAULT '', AccountName varchar(100) NULL DEFAULT '',
  AccountNum varchar(15) NULL DEFAULT '');

CREATE TABLE tblGLJournalEntries (
  TransactionID int NOT NULL AUTO_INCREMENT PRIMARY KEY, TransactionDate datetime NOT NULL DEFAULT '2000-01-01',
  AccountID int NOT NULL DEFAULT 0, Amount decimal(19,4) NOT NULL DEFAULT 0, Exported tinyint(1) NOT NULL DEFAULT 0);

CREATE TABLE tblInvPayment (
  InvPayment_ID int NOT NULL AUTO_INCREMENT PRIMARY KEY, InvoiceNum int NOT NULL DEFAULT 0, PaymentRN int NOT NULL DEFAULT 0,
  PaymentDate datetime NOT NULL DEFAULT '2000-01-01', PaymentAmount decimal(19,4) NOT NULL DEFAULT 0, DiscountTaken decimal(19,4) NOT NULL DEFAULT 0,
  CheckNum int NOT NULL DEFAULT 0, IsCredit tinyint(1) NOT NULL DEFAULT 0, CustomerID int NOT NULL DEFAULT 0);

CREATE TABLE tblInvoice (
  InvoiceNum int NOT NULL PRIMARY KEY, InvoiceDate datetime NOT NULL DEFAULT '2000-01-01', Bid_ID int NOT NULL DEFAULT 0,
  To_Location varchar(50) NULL DEFAULT '', Pit_ID int NOT NULL DEFAULT 0, From_Pit varchar(50) NULL DEFAULT '',
  Company_ID int NOT NULL DEFAULT 0, InvoiceAmount decimal(19,4) NOT NULL DEFAULT 0, Tax decimal(19,4) NOT NULL DEFAULT 0,
  TotalAmount decimal(19,4) NOT NULL DEFAULT 0, Payments decimal(19,4) NOT NULL DEFAULT 0, Discounts decimal(19,4) NOT NULL DEFAULT 0,
  InvoiceBalance decimal(19,4) NOT NULL DEFAULT 0, FuelSurcharge decimal(19,4) NOT NULL DEFAULT 0, Tons decimal(18,4) NOT NULL DEFAULT 0,
  Yards decimal(18,4) NOT NULL DEFAULT 0, Hours decimal(18,4) NOT NULL DEFAULT 0, Loads decimal(18,4) NOT NULL DEFAULT 0,
  TruckingTotal decimal(19,4) NOT NULL DEFAULT 0, MaterialTotal decimal(19,4) NOT NULL DEFAULT 0, TruckingTons decimal(18,4) NOT NULL DEFAULT 0,
  TruckingYards decimal(18,4) NOT NULL DEFAULT 0, TruckingHours decimal(18,4) NOT NULL DEFAULT 0, TruckingLoads decimal(18,4) NOT NULL DEFAULT 0,
  Tax2 decimal(19,4) NOT NULL DEFAULT 0, InvoiceName varchar(100) NULL DEFAULT '');

CREATE TABLE tblMaterial (Material_ID int NOT NULL AUTO_INCREMENT PRIMARY KEY, Material varchar(20) NULL DEFAULT '');

CREATE TABLE tblPit (
  Pit_ID int NOT NULL AUTO_INCREMENT PRIMARY KEY, PitName varchar(30) NULL DEFAULT '', Address1 varchar(30) NULL DEFAULT '',
  Address2 varchar(30) NULL DEFAULT '', City varchar(15) NULL DEFAULT '', State varchar(2) NULL DEFAULT '',
  Zip varchar(10) NULL DEFAULT '', Phone varchar(14) NULL DEFAULT '', Contact varchar(15) NULL DEFAULT '');

CREATE TABLE tblReceipt (
  Receipt_ID int NOT NULL AUTO_INCREMENT PRIMARY KEY, CheckNum int NOT NULL DEFAULT 0, DepositDate datetime NOT NULL DEFAULT '2000-01-01',
  Company_ID int NOT NULL DEFAULT 0, PaymentAmount decimal(18,4) NOT NULL DEFAULT 0, UnallocatedPayment decimal(18,4) NOT NULL DEFAULT 0,
  UnallocatedAR decimal(18,4) NOT NULL DEFAULT 0, UnallocatedARDiscount decimal(18,4) NOT NULL DEFAULT 0, ARAmount decimal(18,4) NOT NULL DEFAULT 0,
  ARDiscountAmount decimal(18,4) NOT NULL DEFAULT 0, ServiceChargeAmount decimal(18,4) NOT NULL DEFAULT 0, GLAmount1 decimal(18,4) NOT NULL DEFAULT 0,
  GLAmount2 decimal(18,4) NOT NULL DEFAULT 0, GLAccount1 varchar(10) NULL DEFAULT '', GLAccount2 varchar(10) NULL DEFAULT '');

CREATE TABLE tblTicket (
  Ticket_ID int NOT NULL AUTO_INCREMENT PRIMARY KEY, Company_ID int NOT NULL DEFAULT 0, JobNum int NOT NULL DEFAULT 0,
  Driver_ID int NOT NULL DEFAULT 0, TruckNum varchar(4) NULL DEFAULT '', TypeofLoad int NOT NULL DEFAULT 0,
  Rate decimal(19,4) NOT NULL DEFAULT 0, Tare decimal(19,4) NOT NULL DEFAULT 0, Gross decimal(19,4) NOT NULL DEFAULT 0,
  Net decimal(19,4) NOT NULL DEFAULT 0, JobDate datetime NOT NULL DEFAULT '2000-01-01', FromLocation varchar(50) NULL DEFAULT '',
  ToLocation varchar(50) NULL DEFAULT '', Load_TimeTicketNum int NOT NULL DEFAULT 0, Tax decimal(19,4) NOT NULL DEFAULT 0,
  Total decimal(19,4) NOT NULL DEFAULT 0, Yards_Tons decimal(18,4) NULL, DriverRate decimal(19,4) NOT NULL DEFAULT 0,
  DriverGross decimal(19,4) NOT NULL DEFAULT 0, Pit_ID int NOT NULL DEFAULT 0, PaymentAmount decimal(19,4) NOT NULL DEFAULT 0,
  Miles decimal(18,4) NOT NULL DEFAULT 0, TonsOnly decimal(18,4) NOT NULL DEFAULT 0, Material tinyint(1) NOT NULL DEFAULT 0,
  ShipperNum int NOT NULL DEFAULT 0, Invoiced tinyint(1) NOT NULL DEFAULT 0, ARAmount decimal(19,4) NOT NULL DEFAULT 0,
  ServiceAmount decimal(19,4) NOT NULL DEFAULT 0, Account1 varchar(10) NULL DEFAULT '', Account2 varchar(10) NULL DEFAULT '',
  Amount1 decimal(19,4) NOT NULL DEFAULT 0, Amount2 decimal(19,4) NOT NULL DEFAULT 0, CheckNum int NOT NULL DEFAULT 0,
  Fuel decimal(18,4) NOT NULL DEFAULT 0, BillingNum varchar(10) NULL DEFAULT '', InvoiceNum int NOT NULL DEFAULT 0,
  PayrollHours decimal(18,4) NOT NULL DEFAULT 0, BrokerTrucking decimal(19,4) NOT NULL DEFAULT 0, PaymentDiscount decimal(19,4) NOT NULL DEFAULT 0,
  TicketDiscount decimal(19,4) NOT NULL DEFAULT 0, MaterialTotal decimal(19,4) NOT NULL DEFAULT 0, TruckingTotal decimal(19,4) NOT NULL DEFAULT 0,
  Category varchar(30) NULL DEFAULT '', IncomeAmount decimal(19,4) NOT NULL DEFAULT 0, PayrollAmount decimal(19,4) NOT NULL DEFAULT 0,
  ChargeUnit varchar(10) NULL DEFAULT '', ChargeQty decimal(18,4) NOT NULL DEFAULT 0, MaterialQty decimal(18,4) NOT NULL DEFAULT 0,
  DriverQty decimal(18,4) NOT NULL DEFAULT 0, TruckQty decimal(18,4) NOT NULL DEFAULT 0, OTQty decimal(18,4) NOT NULL DEFAULT 0,
  BrokerQty decimal(18,4) NOT NULL DEFAULT 0, MaterialRate decimal(19,4) NOT NULL DEFAULT 0, TruckRate decimal(19,4) NOT NULL DEFAULT 0,
  OTRate decimal(19,4) NOT NULL DEFAULT 0, BrokerRate decimal(19,4) NOT NULL DEFAULT 0, MaterialRateUnit varchar(10) NULL DEFAULT '',
  DriverRateUnit varchar(10) NULL DEFAULT '', TruckRateUnit varchar(10) NULL DEFAULT '', OTRateUnit varchar(10) NULL DEFAULT '',
  BrokerRateUnit varchar(10) NULL DEFAULT '', DriverMaterialPercent decimal(18,4) NOT NULL DEFAULT 0,
  DriverTruckingPercent decimal(18,4) NOT NULL DEFAULT 0, DriverHourlyRate decimal(18,4) NOT NULL DEFAULT 0, Tax2 decimal(19,4) NOT NULL DEFAULT 0,
  IsTruckingTaxed1 tinyint(1) NOT NULL DEFAULT 0, IsTruckingTaxed2 tinyint(1) NOT NULL DEFAULT 0,
  IsMaterialTaxed1 tinyint(1) NOT NULL DEFAULT 0, IsMaterialTaxed2 tinyint(1) NOT NULL DEFAULT 0);

CREATE TABLE tblTruck (TruckNum varchar(4) NOT NULL PRIMARY KEY, TruckDescription varchar(100) NULL DEFAULT '', Rate decimal(19,4) NOT NULL DEFAULT 0);

CREATE TABLE tblUpdate (CurrentDatabaseVersion varchar(50) NOT NULL PRIMARY KEY, ApplicationUpdateFileVersion varchar(10) NULL, ApplicationUpdateFile longblob NULL);

-- seats in use (006 Licensing), sign-in users (frmMain btnLogin_Click)
CREATE TABLE tblLicenses (Host varchar(255) NULL DEFAULT '', LastCheckIn datetime NULL);

CREATE TABLE tblUsers (Username varchar(50) NOT NULL PRIMARY KEY, Password varchar(50) NULL DEFAULT '',
  AllowDelBids tinyint(1) NOT NULL DEFAULT 0, AllowDelCompanies tinyint(1) NOT NULL DEFAULT 0, AllowDelTickets tinyint(1) NOT NULL DEFAULT 0);

-- One config row: placeholder letterhead, invoice counter (holds the last number issued), no licence key.
INSERT INTO tblConfig (Config_ID, TitleOfCompany, Address1, CityStateZip, InvoiceNumber, Tax1Label, Tax2Label)
  VALUES (1, 'Your Company Name', 'Street Address', 'City, ST 00000', 1000, 'Tax 1', 'Tax 2');

-- Database version as Database.databaseVersion (ITS.vb) starts it; no update file.
INSERT INTO tblUpdate (CurrentDatabaseVersion) VALUES ('0.0');

-- The ten accounts of Common.GLAccounts (ITS.vb); AccountName is the name in the accounting software, AccountNum left to the user.
INSERT INTO tblGLAccounts (AccountID, AccountDescription, AccountName) VALUES
  (1, 'Cash', 'Cash'), (2, 'Accounts Receivable', 'Accounts Receivable'), (3, 'Sales - Trucking', 'Sales - Trucking'),
  (4, 'Sales - Material', 'Sales - Material'), (5, 'Sales Tax 1', 'Sales Tax 1'), (6, 'Sales Tax 2', 'Sales Tax 2'),
  (7, 'Customer Overpayments', 'Customer Overpayments'), (8, 'Customer Credits', 'Customer Credits'),
  (9, 'Customer Finance Charges', 'Customer Finance Charges'), (10, 'Sales Returns/Allowances', 'Sales Returns and Allowances');
GO
-- usp_GetNextInvoiceNum (frmMain.InvoiceRun.vb GetNextInvoiceNum): OUTPUT InvoiceNum = the config counter plus one, stored back.
CREATE PROCEDURE usp_GetNextInvoiceNum(OUT InvoiceNum int)
BEGIN
  UPDATE tblConfig SET InvoiceNumber = InvoiceNumber + 1;
  SELECT MAX(InvoiceNumber) INTO InvoiceNum FROM tblConfig;
END
GO
-- Usp_Rpt_ARAging (frmMain.ReportsAndConfiguration.vb): one row per invoice dated StartDate..StopDate of the customers named StartCompany..StopCompany,
-- with what was paid on it by StopDate (tblInvPayment payments, credits and discounts), the balance left and that balance aged at StopDate.
-- IncludePaidInFull = 0 leaves out invoices with nothing left to pay.
CREATE PROCEDURE Usp_Rpt_ARAging(StartDate datetime, StopDate datetime, IncludePaidInFull int, StartCompany varchar(100), StopCompany varchar(100))
BEGIN
  SELECT a.*, DATEDIFF(StopDate, a.InvoiceDate) AS DaysOld,
    CASE WHEN DATEDIFF(StopDate, a.InvoiceDate) <= 30 THEN a.Balance ELSE 0 END AS CurrentDue,
    CASE WHEN DATEDIFF(StopDate, a.InvoiceDate) BETWEEN 31 AND 60 THEN a.Balance ELSE 0 END AS Days31To60,
    CASE WHEN DATEDIFF(StopDate, a.InvoiceDate) BETWEEN 61 AND 90 THEN a.Balance ELSE 0 END AS Days61To90,
    CASE WHEN DATEDIFF(StopDate, a.InvoiceDate) > 90 THEN a.Balance ELSE 0 END AS Over90
  FROM (SELECT c.Company_ID, c.Company, c.Address1, c.Address2, c.City, c.State, c.Zip, c.Phone, c.ARContact,
          i.InvoiceNum, i.InvoiceDate, i.InvoiceName, i.TotalAmount, IFNULL(p.Paid, 0) AS Paid, i.TotalAmount - IFNULL(p.Paid, 0) AS Balance
        FROM tblInvoice i JOIN tblCust c ON c.Company_ID = i.Company_ID
        LEFT JOIN (SELECT InvoiceNum, SUM(PaymentAmount + DiscountTaken) AS Paid FROM tblInvPayment
                   WHERE PaymentDate < StopDate + INTERVAL 1 DAY GROUP BY InvoiceNum) p ON p.InvoiceNum = i.InvoiceNum
        WHERE i.InvoiceDate >= StartDate AND i.InvoiceDate < StopDate + INTERVAL 1 DAY AND c.Company >= StartCompany AND c.Company <= StopCompany) a
  WHERE IncludePaidInFull <> 0 OR a.Balance <> 0
  ORDER BY a.Company, a.Company_ID, a.InvoiceDate, a.InvoiceNum;
END
GO
-- Usp_Rpt_ARStatements: the statement of each customer lists the same open invoices, address and aging as the aging report.
CREATE PROCEDURE Usp_Rpt_ARStatements(StartDate datetime, StopDate datetime, IncludePaidInFull int, StartCompany varchar(100), StopCompany varchar(100))
BEGIN
  CALL Usp_Rpt_ARAging(StartDate, StopDate, IncludePaidInFull, StartCompany, StopCompany);
END
GO
