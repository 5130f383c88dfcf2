-- Stand-in procedure GetSIServerPath: the folder that the system parameter @SYSP_Code names (no row when there is none).
SELECT SYSP_Value FROM SystemPar WHERE SYSP_Code = @SYSP_Code;
