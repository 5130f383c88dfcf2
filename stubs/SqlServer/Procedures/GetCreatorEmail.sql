-- Stand-in procedure GetCreatorEmail: the address of the employee who created packing list @PLF_ID.
SELECT DISTINCT e.EMPL_Email FROM EmailPackingList p JOIN EmailEmployee e ON e.EMPL_Code = p.PLF_CreatedBy
WHERE p.PLF_ID = @PLF_ID;
