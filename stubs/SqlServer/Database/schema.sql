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
