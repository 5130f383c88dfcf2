-- Stand-in database for the SQL Server stand-in: the tables the library's procedures read,
-- declared with SQL Server type names, and a few seed rows. Run once in SQLite at start.

-- Logins the stand-in accepts (LOGIN7 user name and password).
CREATE TABLE Logins (LoginName varchar(50) PRIMARY KEY, Password varchar(50) NOT NULL);
INSERT INTO Logins VALUES ('erp', 'erp-secret');

CREATE TABLE Company (
  COMP_Code varchar(10) PRIMARY KEY, COMP_Name_1 nvarchar(100), COMP_Name_2 nvarchar(100), COMP_Name_3 nvarchar(100),
  COMP_Address_1 nvarchar(200), COMP_Address_2 nvarchar(200), COMP_Address_3 nvarchar(200),
  COMP_BaseCurrCode varchar(10), COMP_FiscalMonStart int, COMP_FiscalMonEnd int, COMP_TaxCode varchar(20),
  COMP_BankName nvarchar(100), COMP_BankAccount varchar(50), COMP_Tel varchar(30), COMP_Fax varchar(30));
INSERT INTO Company VALUES
  ('GD', 'Guangdong Printing Ltd', '廣東印刷有限公司', '广东印刷有限公司', '1 Factory Road', '', 'Dongguan', 'RMB', 1, 12, 'GD-TAX', 'Bank of China', '4400-1', '+86 769 1', '+86 769 2'),
  ('HK', 'Hong Kong Printing Ltd', '香港印刷有限公司', '香港印刷有限公司', '8 Harbour Road', '', 'Hong Kong', 'HKD', 4, 3, 'HK-TAX', 'HSBC', '004-1', '+852 1', '+852 2'),
  ('SZ', 'Shenzhen Printing Ltd', '深圳印刷有限公司', '深圳印刷有限公司', '5 Tech Park', '', 'Shenzhen', 'RMB', 1, 12, 'SZ-TAX', 'ICBC', '4000-1', '+86 755 1', '+86 755 2');

CREATE TABLE UserProfile (
  USRP_UserCode varchar(10) NOT NULL, USRP_CompanyCode varchar(10) NOT NULL, USRP_LoginID varchar(10) NOT NULL,
  USRP_Password varchar(10) NOT NULL, USRP_EmplCode varchar(10), USRP_DeptCode varchar(10),
  USRP_Email varchar(100), PRIMARY KEY (USRP_UserCode, USRP_CompanyCode));
INSERT INTO UserProfile VALUES
  ('U001', 'HK', 'alice', 'pw1', 'E1001', 'ACC', 'alice@example.test'),
  ('U001', 'SZ', 'alice', 'pw1', 'E1001', 'PRD', 'alice@example.test'),
  ('U002', 'HK', 'bob', 'pw2', 'E1002', 'SAL', 'bob@example.test');

CREATE TABLE SystemPar (SYSP_Code varchar(30) PRIMARY KEY, SYSP_Value nvarchar(200), SYSP_Desc nvarchar(100));
INSERT INTO SystemPar VALUES
  ('FAILIQC', 'FIQC', 'Inventory type of stock that failed IQC'),
  ('RTNSTOCK', 'RTN', 'Inventory type of returned stock'),
  ('OSHIPPCT', '5', 'Over-shipment percentage');

CREATE TABLE CompanyPar (
  COPA_CompanyCode varchar(10) NOT NULL, COPA_Code varchar(30) NOT NULL, COPA_EffectiveDate datetime,
  COPA_Value nvarchar(100), PRIMARY KEY (COPA_CompanyCode, COPA_Code));
INSERT INTO CompanyPar VALUES
  ('HK', 'DSQLTIMEOUT', '2020-01-01 00:00:00', '30'),
  ('HK', 'ESQLTIMEOUT', '2020-01-01 00:00:00', '600'),
  ('HK', 'WRITEERRORLOG', '2020-01-01 00:00:00', '0'),
  ('HK', 'MAXMDICHILD', '2020-01-01 00:00:00', '5'),
  ('SZ', 'DSQLTIMEOUT', '2020-01-01 00:00:00', '45'),
  ('SZ', 'ESQLTIMEOUT', '2020-01-01 00:00:00', '900'),
  ('SZ', 'WRITEERRORLOG', '2020-01-01 00:00:00', '0');

-- Message texts: MSGT_Desc_1..3 are English, traditional and simplified Chinese; ` and ~ are
-- the places of the first and second substitute. Category E error, I information, Q question.
CREATE TABLE MsgText (
  MSGT_Code varchar(20) PRIMARY KEY, MSGT_CategoryCode char(1) NOT NULL,
  MSGT_Desc_1 nvarchar(200), MSGT_Desc_2 nvarchar(200), MSGT_Desc_3 nvarchar(200));
INSERT INTO MsgText VALUES
  ('ATTENTION', 'I', 'Attention', '注意', '注意'),
  ('ERROR', 'I', 'Error', '錯誤', '错误'),
  ('INFORM', 'I', 'Information', '資訊', '信息'),
  ('QUESTION', 'I', 'Question', '問題', '问题'),
  ('CONTADMIN', 'E', 'Please contact the system administrator.', '請聯絡系統管理員。', '请联系系统管理员。'),
  ('SAVEOK', 'I', 'Record ` saved.', '記錄 ` 已儲存。', '记录 ` 已保存。'),
  ('QTYOVER', 'E', 'Quantity ` exceeds the limit ~.', '數量 ` 超過上限 ~。', '数量 ` 超过上限 ~。'),
  ('DELETEQ', 'Q', 'Delete ` ?', '刪除 ` ?', '删除 ` ?'),
  ('2627', 'E', 'The record already exists.', '記錄已存在。', '记录已存在。');

-- ===== Mail through a real SMTP server on this machine (J17) =====
-- Employees' addresses; EMPL_OperatorCode is the operator who serves the employee.
CREATE TABLE EmailEmployee (
  EMPL_Code varchar(10) PRIMARY KEY, EMPL_Email varchar(100), EMPL_IsFinance bit NOT NULL DEFAULT 0,
  EMPL_OperatorCode varchar(10));
INSERT INTO EmailEmployee VALUES
  ('E1001', 'alice@example.test', 0, 'E2005'),
  ('E2001', 'carol.cs@example.test', 0, NULL),
  ('E2002', 'dave.sales@example.test', 0, NULL),
  ('E2003', 'erin.creator@example.test', 0, NULL),
  ('E2004', 'frank.finance@example.test', 1, NULL),
  ('E2005', 'olivia.operator@example.test', 0, NULL),
  ('E2006', 'gina.finance@example.test', 1, NULL),
  ('E2007', 'mona.manager@example.test', 0, NULL);
-- Who is alerted by mail from a form.
CREATE TABLE EmailAlert (EA_FormName nvarchar(50) NOT NULL, EA_EmplCode varchar(10) NOT NULL, PRIMARY KEY (EA_FormName, EA_EmplCode));
INSERT INTO EmailAlert VALUES ('frmJobOrder', 'E2001'), ('frmJobOrder', 'E2002');
-- Jobs with their customer, CS, sales and oversea office; the offices' addresses.
CREATE TABLE EmailJob (
  JOM_PrintNum varchar(30) PRIMARY KEY, JOM_JobName nvarchar(100), JOM_JobNameEng nvarchar(100), JOM_CustCode varchar(10),
  JOM_CSCode varchar(10), JOM_SalesCode varchar(10), JOM_OfficeCode varchar(10));
INSERT INTO EmailJob VALUES
  ('J0001', '年報', 'Annual Report', 'C001', 'E2001', 'E2002', 'US'),
  ('J0002', '目錄', 'Catalogue', 'C002', 'E2001', 'E2007', 'UK');
CREATE TABLE EmailOffice (OFF_Code varchar(10) PRIMARY KEY, OFF_Email varchar(100));
INSERT INTO EmailOffice VALUES ('US', 'us.office@example.test'), ('UK', 'uk.office@example.test');
-- Packing lists: the jobs packed and who created the list.
CREATE TABLE EmailPackingList (PLF_ID varchar(30) NOT NULL, JOM_PrintNum varchar(30) NOT NULL, PLF_CreatedBy varchar(10), PRIMARY KEY (PLF_ID, JOM_PrintNum));
INSERT INTO EmailPackingList VALUES ('PL001', 'J0001', 'E2003'), ('PL001', 'J0002', 'E2003');
-- Settlement orders (main land) with their creator and customer; the customers' sales group managers.
CREATE TABLE EmailSettlement (ORD_Num nvarchar(30) PRIMARY KEY, ORD_CreatedBy varchar(10), ORD_CustCode varchar(10));
INSERT INTO EmailSettlement VALUES ('ST001', 'E2003', 'C001');
CREATE TABLE EmailSalesGroupManager (SGM_CustCode varchar(10) NOT NULL, SGM_EmplCode varchar(10) NOT NULL, PRIMARY KEY (SGM_CustCode, SGM_EmplCode));
INSERT INTO EmailSalesGroupManager VALUES ('C001', 'E2007'), ('C001', 'E2002');
-- Mail that could not be sent (EmailErrorLog).
CREATE TABLE EmailErrorLog (
  EE_ID integer PRIMARY KEY AUTOINCREMENT, EE_ErrorMessage nvarchar(1000), EE_Subject nvarchar(100), EE_Body nvarchar(500),
  EE_To nvarchar(200), EE_Date datetime);
