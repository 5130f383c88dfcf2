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

-- ===== Running procedures and reporting errors (J11–J15, J2, J3) =====
-- Released versions of the application; GetApplicationVersion answers the newest.
CREATE TABLE ApplicationVersion (
  VER_Major int NOT NULL, VER_Minor int NOT NULL, VER_Build int NOT NULL, VER_Revision int NOT NULL,
  VER_ReleaseDate datetime NOT NULL);
INSERT INTO ApplicationVersion VALUES
  (3, 1, 40, 2, '2024-06-01 00:00:00'),
  (3, 2, 118, 7, '2025-11-20 00:00:00');

-- Errors the library writes through ErrorLogAdd when company parameter WRITEERRORLOG is 1.
CREATE TABLE ErrorLog (
  ERRL_UserCode varchar(10), ERRL_AppVersion varchar(15), ERRL_Provider nvarchar(100),
  ERRL_Procedure nvarchar(100), ERRL_Message nvarchar(500), ERRL_StackTrace nvarchar(2000),
  ERRL_LogDate datetime NOT NULL);

-- Stock lots of paper items, and the quantities that material allocations (MA) take from them.
CREATE TABLE ItemLot (
  LOT_ItemNum varchar(20) NOT NULL, LOT_LotNum varchar(22) NOT NULL, LOT_Qty decimal(12, 2) NOT NULL,
  PRIMARY KEY (LOT_ItemNum, LOT_LotNum));
INSERT INTO ItemLot VALUES
  ('P-100', 'L100-1', 500), ('P-100', 'L100-2', 200), ('P-200', 'L200-1', 100), ('P-200', 'L200-2', 60);
CREATE TABLE MatAlloLot (
  MAL_MANum varchar(15) NOT NULL, MAL_ItemNum varchar(20) NOT NULL, MAL_LotNum varchar(22) NOT NULL,
  MAL_AlloQty decimal(12, 2) NOT NULL CHECK (MAL_AlloQty > 0),
  PRIMARY KEY (MAL_MANum, MAL_ItemNum, MAL_LotNum));
INSERT INTO MatAlloLot VALUES
  ('MA0001', 'P-100', 'L100-1', 120), ('MA0001', 'P-100', 'L100-2', 80), ('MA0002', 'P-100', 'L100-1', 50);
