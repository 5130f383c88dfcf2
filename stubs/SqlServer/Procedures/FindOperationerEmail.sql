-- Stand-in procedure FindOperationerEmail: the address of the operator who serves employee @EmplCode.
-- @Flag (the library sends '') narrows nothing here.
SELECT o.EMPL_Email FROM EmailEmployee e JOIN EmailEmployee o ON o.EMPL_Code = e.EMPL_OperatorCode
WHERE e.EMPL_Code = @EmplCode;
