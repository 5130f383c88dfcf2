-- Stand-in procedure pre_insertmachine_count: adds to the planning figures that Pre_InSertObjectDate
-- started for print number @pn the number of machines its routing lines use.
UPDATE PrintPlan SET PP_MachineCount = (SELECT COUNT(DISTINCT JOR_MachineCode) FROM JORouting WHERE JOR_PrintNum = @pn)
WHERE PP_PrintNum = @pn;
