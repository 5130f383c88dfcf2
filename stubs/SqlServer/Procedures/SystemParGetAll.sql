-- Stand-in procedure SystemParGetAll: every system parameter.
SELECT SYSP_Code, SYSP_Value, SYSP_Desc FROM SystemPar ORDER BY SYSP_Code;
