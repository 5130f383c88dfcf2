-- Stand-in procedure JOGuideDetGetAuditData: who created and last changed one detail line of a job
-- order guide, and when.
SELECT JOGD_CreatedBy AS CreatedBy, JOGD_CreatedOn AS CreatedOn, JOGD_LastUpdBy AS LastUpdBy, JOGD_LastUpdOn AS LastUpdOn
FROM JOGuideDet WHERE JOGD_JOGNum = @JOGNum AND JOGD_LineNum = @LineNum;
