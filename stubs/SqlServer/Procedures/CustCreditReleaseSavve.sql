-- Stand-in procedure CustCreditReleaseSavve (ADD mode): gives the customer its next credit release line
-- and returns its number in @LineNum. @SaveMode arrives as char(10), padded with spaces.
INSERT INTO CustCreditRelease
SELECT @CCR_CUST_Code, (SELECT COALESCE(MAX(CCR_LineNo), 0) + 1 FROM CustCreditRelease WHERE CCR_CUST_Code = @CCR_CUST_Code),
       @CCR_Expiry, @CCR_Account, @ExpirySaleManager, @AccountSaleManager, @ExpiryFinancialManager, @AccountFinancialManager,
       @ActionBy, 1
WHERE rtrim(@SaveMode) = 'ADD';
SELECT MAX(CCR_LineNo) AS LineNum FROM CustCreditRelease WHERE CCR_CUST_Code = @CCR_CUST_Code;
