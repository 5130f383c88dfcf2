-- Stand-in procedure Pre_InSertObjectDate: starts the planning figures of print number @pn with its
-- object date, the last planned date of its routing lines (nothing for a print without routing).
INSERT OR REPLACE INTO PrintPlan (PP_PrintNum, PP_ObjectDate, PP_MachineCount)
SELECT @pn, MAX(JOR_PlanDate), NULL FROM JORouting WHERE JOR_PrintNum = @pn HAVING COUNT(*) > 0;
