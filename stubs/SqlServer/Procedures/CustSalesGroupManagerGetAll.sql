-- Stand-in procedure CustSalesGroupManagerGetAll: the addresses of the sales group managers of the customer of settlement order @OrderNum.
SELECT e.EMPL_Email FROM EmailSettlement s JOIN EmailSalesGroupManager m ON m.SGM_CustCode = s.ORD_CustCode
JOIN EmailEmployee e ON e.EMPL_Code = m.SGM_EmplCode
WHERE s.ORD_Num = @OrderNum ORDER BY e.EMPL_Code;
