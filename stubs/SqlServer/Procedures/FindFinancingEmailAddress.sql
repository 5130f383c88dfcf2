-- Stand-in procedure FindFinancingEmailAddress: the addresses of the finance employees.
SELECT EMPL_Email FROM EmailEmployee WHERE EMPL_IsFinance = 1 ORDER BY EMPL_Code;
