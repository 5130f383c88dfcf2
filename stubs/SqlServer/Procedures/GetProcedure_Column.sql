-- Stand-in procedure GetProcedure_Column: the parameter list of procedure @Pro_Name in order: position,
-- name, type name and output flag (1 for an output parameter), as SP04.Setsqlcommand reads them.
SELECT PRPA_Position AS colid, PRPA_Name AS name, PRPA_TypeName AS type_name, PRPA_IsOutput AS isoutparam
FROM ProcParameter WHERE PRPA_ProcName = @Pro_Name ORDER BY PRPA_Position;
