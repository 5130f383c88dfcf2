-- Stand-in procedure SystemParGetOne: the value of one system parameter as SP_RETURN.
SELECT SYSP_Value AS SP_RETURN FROM SystemPar WHERE SYSP_Code = @Code;
