-- Stand-in procedure FindCreatedByOfSettlement4MainLand: the address of the employee who created settlement order @OrderNum.
SELECT e.EMPL_Email FROM EmailSettlement s JOIN EmailEmployee e ON e.EMPL_Code = s.ORD_CreatedBy
WHERE s.ORD_Num = @OrderNum;
