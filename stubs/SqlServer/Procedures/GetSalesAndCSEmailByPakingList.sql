-- Stand-in procedure GetSalesAndCSEmailByPakingList: for the jobs on packing list @PLF_ID, each
-- different set of CS, sales and packing-list creator addresses (in that column order).
SELECT DISTINCT cs.EMPL_Email AS CSEmail, sa.EMPL_Email AS SalesEmail, cr.EMPL_Email AS CreatorEmail
FROM EmailPackingList p JOIN EmailJob j ON j.JOM_PrintNum = p.JOM_PrintNum
LEFT JOIN EmailEmployee cs ON cs.EMPL_Code = j.JOM_CSCode
LEFT JOIN EmailEmployee sa ON sa.EMPL_Code = j.JOM_SalesCode
LEFT JOIN EmailEmployee cr ON cr.EMPL_Code = p.PLF_CreatedBy
WHERE p.PLF_ID = @PLF_ID ORDER BY 1, 2, 3;
