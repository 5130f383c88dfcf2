-- Stand-in procedure GetEmployEmail: the address of employee @EMPL_Code.
SELECT EMPL_Email FROM EmailEmployee WHERE EMPL_Code = @EMPL_Code;
