-- Stand-in procedure GetJobInforByPakingList: number, name and English name of each job on packing list @PLF_ID.
SELECT j.JOM_PrintNum, j.JOM_JobName, j.JOM_JobNameEng FROM EmailPackingList p JOIN EmailJob j ON j.JOM_PrintNum = p.JOM_PrintNum
WHERE p.PLF_ID = @PLF_ID ORDER BY j.JOM_PrintNum;
