-- Stand-in procedure CtrlGridLblSeq: every grid layout (sequence, group and sort text) by procedure and user.
SELECT GSEQ_SPName, GSEQ_UserID, GSEQ_Text_1, GSEQ_Text_2, GSEQ_Text_3, GSEQ_TimeStamp
FROM CtrlGridSeq ORDER BY GSEQ_SPName, GSEQ_UserID;
