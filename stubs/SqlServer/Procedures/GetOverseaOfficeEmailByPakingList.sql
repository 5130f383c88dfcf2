-- Stand-in procedure GetOverseaOfficeEmailByPakingList: the addresses of the oversea offices of the jobs on packing list @PLF_ID.
SELECT DISTINCT o.OFF_Email FROM EmailPackingList p JOIN EmailJob j ON j.JOM_PrintNum = p.JOM_PrintNum
JOIN EmailOffice o ON o.OFF_Code = j.JOM_OfficeCode
WHERE p.PLF_ID = @PLF_ID ORDER BY 1;
