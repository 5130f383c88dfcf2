-- Stand-in procedure JOSubPrintNumSetSuspend: suspends one sub print number of a job order, keeping the
-- reason and who did it.
UPDATE JOSubPrintNum SET JOS_IsSuspend = 1, JOS_SuspendReason = @Reason, JOS_SuspendBy = @ActionBy
WHERE JOS_PrintNum = @PrintNum AND JOS_SubPrintNum = @SubPrintNum;
