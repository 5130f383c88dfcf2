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

-- ===== Lookups, texts and rights after sign-in (J5–J10) =====
-- Control captions: CTLB_Text_1..3 in English, traditional and simplified Chinese; an empty
-- instance name is a form opened without a Tag.
CREATE TABLE CtrlLbl (
  CTLB_FormName varchar(50) NOT NULL, CTLB_InstanceName varchar(30) NOT NULL DEFAULT '', CTLB_CtrlName varchar(50) NOT NULL,
  CTLB_Text_1 nvarchar(1000), CTLB_Text_2 nvarchar(1000), CTLB_Text_3 nvarchar(1000), CTLB_RowVersion timestamp,
  PRIMARY KEY (CTLB_FormName, CTLB_InstanceName, CTLB_CtrlName));
INSERT INTO CtrlLbl VALUES
  ('frmJobOrder', '', 'btnSave', 'Save', '儲存', '保存', 1001),
  ('frmJobOrder', '', 'lblCustomer', 'Customer', '客戶', '客户', 1002),
  ('frmJobOrder', 'PCP', 'lblCustomer', 'Customer (PCP)', '客戶 (PCP)', '客户 (PCP)', 1003);

-- Grid layouts per stored procedure and user: GSEQ_Text_1 column sequence, _2 groups, _3 sort.
CREATE TABLE CtrlGridSeq (
  GSEQ_SPName varchar(50) NOT NULL, GSEQ_UserID varchar(10) NOT NULL,
  GSEQ_Text_1 nvarchar(2000), GSEQ_Text_2 nvarchar(2000), GSEQ_Text_3 nvarchar(2000), GSEQ_TimeStamp timestamp,
  PRIMARY KEY (GSEQ_SPName, GSEQ_UserID));
INSERT INTO CtrlGridSeq VALUES
  ('JOMasterList', 'U001', 'PrintNum|CustCode|Qty', 'CustCode', 'PrintNum DESC', 2001),
  ('JOMasterList', 'U002', 'PrintNum|Qty', '', 'Qty', 2002);

CREATE TABLE Language (LANG_SeqNum tinyint PRIMARY KEY, LANG_Desc nvarchar(30) NOT NULL);
INSERT INTO Language VALUES (1, 'English'), (2, '繁體中文'), (3, '简体中文');

-- User names in the three languages; employees' names in the three languages.
CREATE TABLE UserName (
  USRN_UserCode varchar(10) PRIMARY KEY, USRN_Name_1 nvarchar(50), USRN_Name_2 nvarchar(50), USRN_Name_3 nvarchar(50));
INSERT INTO UserName VALUES
  ('U001', 'Alice Wong', '黃愛麗', '黄爱丽'),
  ('U002', 'Bob Chan', '陳寶', '陈宝');
CREATE TABLE Employee (
  EMPL_Code varchar(10) PRIMARY KEY, EMPL_Name_1 nvarchar(50), EMPL_Name_2 nvarchar(50), EMPL_Name_3 nvarchar(50));
INSERT INTO Employee VALUES
  ('E1001', 'Wong Ai Lai', '黃愛麗', '黄爱丽'),
  ('E1002', 'Chan Po', '陳寶', '陈宝');

-- Access rights: the screens of the menu tree (form name and instance name, '' for no Tag), the
-- buttons of each screen, and the buttons granted to each user.
CREATE TABLE Tree (TREE_Code varchar(20) PRIMARY KEY, TREE_FormName varchar(50) NOT NULL, TREE_InstanceName varchar(30) NOT NULL DEFAULT '');
INSERT INTO Tree VALUES ('JO01', 'frmJobOrder', 'PCP'), ('JO02', 'frmJobOrder', ''), ('PO01', 'frmPurchase', '');
CREATE TABLE FunctionItem (
  FI_TreeCode varchar(20) NOT NULL REFERENCES Tree (TREE_Code), FI_ButtonGroupID varchar(30) NOT NULL, FI_ButtonFunctionID varchar(30) NOT NULL,
  PRIMARY KEY (FI_TreeCode, FI_ButtonGroupID, FI_ButtonFunctionID));
INSERT INTO FunctionItem VALUES
  ('JO01', 'grpEdit', 'btnNew'), ('JO01', 'grpEdit', 'btnSave'), ('JO01', 'grpEdit', 'btnDelete'), ('JO01', 'grpPrint', 'btnPrint'),
  ('JO02', 'grpEdit', 'btnNew'), ('PO01', 'grpEdit', 'btnNew');
CREATE TABLE UserFunctionItem (
  UFI_UserCode varchar(10) NOT NULL, UFI_TreeCode varchar(20) NOT NULL, UFI_ButtonGroupID varchar(30) NOT NULL, UFI_ButtonFunctionID varchar(30) NOT NULL,
  PRIMARY KEY (UFI_UserCode, UFI_TreeCode, UFI_ButtonGroupID, UFI_ButtonFunctionID),
  FOREIGN KEY (UFI_TreeCode, UFI_ButtonGroupID, UFI_ButtonFunctionID) REFERENCES FunctionItem (FI_TreeCode, FI_ButtonGroupID, FI_ButtonFunctionID));
INSERT INTO UserFunctionItem VALUES
  ('U001', 'JO01', 'grpEdit', 'btnNew'), ('U001', 'JO01', 'grpEdit', 'btnSave'), ('U001', 'JO01', 'grpPrint', 'btnPrint'),
  ('U001', 'PO01', 'grpEdit', 'btnNew'),
  ('U002', 'JO01', 'grpEdit', 'btnDelete'), ('U002', 'JO02', 'grpEdit', 'btnNew');

-- Versions of the front end; GetApplicationVersion answers the newest.
CREATE TABLE AppVersion (
  VER_Major int NOT NULL, VER_Minor int NOT NULL, VER_Build int NOT NULL, VER_Revision int NOT NULL, VER_ReleaseDate datetime,
  PRIMARY KEY (VER_Major, VER_Minor, VER_Build, VER_Revision));
INSERT INTO AppVersion VALUES (3, 0, 12, 7, '2025-06-01 00:00:00'), (3, 1, 4, 15, '2026-02-01 00:00:00');

-- Alert messages to employees (ALMS_Receiver is an employee code).
CREATE TABLE AlertMsg (
  ALMS_ID int PRIMARY KEY, ALMS_Receiver varchar(10) NOT NULL, ALMS_Subject nvarchar(200), ALMS_CreatedDate datetime);
INSERT INTO AlertMsg VALUES
  (1, 'E1001', 'Job order J001 is late', '2026-03-01 09:00:00'),
  (2, 'E1001', 'Purchase P007 needs approval', '2026-03-02 10:00:00'),
  (3, 'E1002', 'Delivery D100 shipped', '2026-03-02 11:00:00');

-- ===== Files, forms, grids and the Excel import (J19, J21, J22, J23) =====
-- The folder App.ffnServerTempPath falls back to: a real writable folder on this machine, ending
-- in a separator because the library appends the file name directly.
INSERT INTO SystemPar VALUES ('FileTempPath', '/tmp/', 'Folder for temporary files on the server');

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

-- ===== Running procedures and reporting errors (J11–J15, J2, J3) =====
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

-- ===== Stored-procedure command builders (J16) =====
-- Parameter lists of procedures as GetProcedure_Column reports them (position, name, type name,
-- output flag); rows kept out of order on purpose, the procedure sorts them.
CREATE TABLE ProcParameter (
  PRPA_ProcName varchar(128) NOT NULL, PRPA_Position int NOT NULL, PRPA_Name varchar(128) NOT NULL,
  PRPA_TypeName varchar(128) NOT NULL, PRPA_IsOutput int NOT NULL, PRIMARY KEY (PRPA_ProcName, PRPA_Position));
INSERT INTO ProcParameter VALUES
  ('GetBookPartInfo', 5, '@SODLineNum', 'UDT_LineNum', 0),
  ('GetBookPartInfo', 1, '@BookPartCode', 'nvarchar', 1),
  ('GetBookPartInfo', 3, '@Version', 'nvarchar', 0),
  ('GetBookPartInfo', 2, '@G_No', 'UDT_GNo', 0),
  ('GetBookPartInfo', 6, '@SODBLineNum', 'int', 0),
  ('GetBookPartInfo', 4, '@SO', 'UDT_SONum', 0);

-- Book parts of the book lines of sales order detail lines.
CREATE TABLE SOBookPart (
  SOBP_SONum varchar(15) NOT NULL, SOBP_DLineNum int NOT NULL, SOBP_BLineNum int NOT NULL,
  SOBP_GNo nvarchar(10), SOBP_Version nvarchar(2), SOBP_BookPartCode nvarchar(10),
  PRIMARY KEY (SOBP_SONum, SOBP_DLineNum, SOBP_BLineNum));
INSERT INTO SOBookPart VALUES ('SO1001', 1, 1, 'G01', '01', 'COVER'), ('SO1001', 1, 2, 'G01', '01', 'TEXT');

-- Material types and the in/out history of items.
CREATE TABLE MatType (MATT_Code varchar(10) PRIMARY KEY, MATT_Desc_1 nvarchar(50), MATT_Desc_2 nvarchar(50), MATT_Desc_3 nvarchar(50));
INSERT INTO MatType VALUES ('ITM', 'Item', '物料', '物料'), ('PAP', 'Paper', '紙張', '纸张');
CREATE TABLE InOutHistory (
  IOH_ID int PRIMARY KEY, IOH_MatTypeCode varchar(10) NOT NULL, IOH_ItemNum varchar(20) NOT NULL, IOH_ModelNum nvarchar(50),
  IOH_TxDate datetime, IOH_InQty decimal(18,2), IOH_OutQty decimal(18,2));
INSERT INTO InOutHistory VALUES
  (1, 'PAP', 'P100', '80G', '2024-01-05 00:00:00', 500, 0),
  (2, 'PAP', 'P100', '80G', '2024-02-01 00:00:00', 0, 120),
  (3, 'ITM', 'P100', '80G', '2024-01-09 00:00:00', 10, 0),
  (4, 'PAP', 'P100', '100G', '2024-03-01 00:00:00', 50, 0);

-- Files of debit/credit notes; the row version is a number the stand-in sends as 8 bytes.
CREATE TABLE DebitNoteFile (
  DNF_RefNo nvarchar(100) NOT NULL, DNF_LineNo int NOT NULL, DNF_Desc nvarchar(250), DNF_ActionBy varchar(10),
  DNF_RowVersion timestamp NOT NULL, PRIMARY KEY (DNF_RefNo, DNF_LineNo));
INSERT INTO DebitNoteFile VALUES ('DN-0001', 1, 'Signed copy', 'U002', 7);

-- Customer invoices receivable.
CREATE TABLE CustAR (
  CUAR_InvNo varchar(11) PRIMARY KEY, CUAR_InvType varchar(21), CUAR_InvDate datetime, CUAR_DueDate datetime,
  CUAR_CustCode varchar(10), CUAR_FiscalMonth varchar(7), CUAR_Voucher varchar(10), CUAR_CurrCode varchar(3),
  CUAR_ExchRate decimal(9,4), CUAR_Amount decimal(18,2), CUAR_UnpaidAmt decimal(18,2), CUAR_PaytermCode varchar(30),
  CUAR_Remarks nvarchar(120));

-- Credit releases of customers.
CREATE TABLE CustCreditRelease (
  CCR_CUST_Code varchar(30) NOT NULL, CCR_LineNo int NOT NULL, CCR_Expiry datetime, CCR_Account money,
  CCR_ExpirySaleManager datetime, CCR_AccountSaleManager money, CCR_ExpiryFinancialManager datetime,
  CCR_AccountFinancialManager money, CCR_ActionBy varchar(10), CCR_RowVersion timestamp,
  PRIMARY KEY (CCR_CUST_Code, CCR_LineNo));
INSERT INTO CustCreditRelease VALUES ('C001', 1, '2024-06-30 00:00:00', 50000, NULL, NULL, NULL, NULL, 'U002', 3);

-- Work shifts.
CREATE TABLE Shift (
  SHFT_Code varchar(10) PRIMARY KEY, SHFT_Desc_1 nvarchar(50), SHFT_Desc_2 nvarchar(50), SHFT_Desc_3 nvarchar(50),
  SHFT_IsSuspend bit, SHFT_ActionBy varchar(10), SHFT_RowVersion timestamp);

-- Sub print numbers of job orders, which can be suspended.
CREATE TABLE JOSubPrintNum (
  JOS_PrintNum varchar(15) NOT NULL, JOS_SubPrintNum varchar(10) NOT NULL, JOS_IsSuspend bit NOT NULL,
  JOS_SuspendReason nvarchar(500), JOS_SuspendBy varchar(10), PRIMARY KEY (JOS_PrintNum, JOS_SubPrintNum));
INSERT INTO JOSubPrintNum VALUES ('J24001', 'A', 0, NULL, NULL), ('J24001', 'B', 0, NULL, NULL);

-- Routing lines of job orders and the planning figures computed from them.
CREATE TABLE JORouting (
  JOR_PrintNum varchar(15) NOT NULL, JOR_LineNum int NOT NULL, JOR_MachineCode varchar(10), JOR_PlanDate datetime,
  PRIMARY KEY (JOR_PrintNum, JOR_LineNum));
INSERT INTO JORouting VALUES
  ('J24101', 1, 'M01', '2024-05-02 00:00:00'), ('J24101', 2, 'M02', '2024-05-20 00:00:00'), ('J24101', 3, 'M01', '2024-05-11 00:00:00'),
  ('J24102', 1, 'M03', '2024-06-01 00:00:00'),
  ('J24103', 1, 'M02', '2024-07-15 00:00:00'), ('J24103', 2, 'M03', '2024-07-16 00:00:00');
CREATE TABLE PrintPlan (PP_PrintNum varchar(15) PRIMARY KEY, PP_ObjectDate datetime, PP_MachineCount int);

-- Detail lines of job order guides, with their audit columns.
CREATE TABLE JOGuideDet (
  JOGD_JOGNum nvarchar(30) NOT NULL, JOGD_LineNum int NOT NULL, JOGD_CreatedBy varchar(10), JOGD_CreatedOn datetime,
  JOGD_LastUpdBy varchar(10), JOGD_LastUpdOn datetime, PRIMARY KEY (JOGD_JOGNum, JOGD_LineNum));
INSERT INTO JOGuideDet VALUES
  ('JG-001', 1, 'U001', '2024-04-01 09:30:00', 'U002', '2024-04-03 16:00:00'),
  ('JG-001', 2, 'U002', '2024-04-02 10:00:00', NULL, NULL);
