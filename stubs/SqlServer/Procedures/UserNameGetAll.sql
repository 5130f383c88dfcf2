-- Stand-in procedure UserNameGetAll: every user's name and employee name in language @LangID
-- (1 English, 2 traditional, 3 simplified Chinese; others English).
SELECT n.USRN_UserCode AS USRP_UserCode,
  CASE @LangID WHEN 2 THEN n.USRN_Name_2 WHEN 3 THEN n.USRN_Name_3 ELSE n.USRN_Name_1 END AS USRP_UserName,
  (SELECT CASE @LangID WHEN 2 THEN e.EMPL_Name_2 WHEN 3 THEN e.EMPL_Name_3 ELSE e.EMPL_Name_1 END
   FROM UserProfile p JOIN Employee e ON e.EMPL_Code = p.USRP_EmplCode
   WHERE p.USRP_UserCode = n.USRN_UserCode LIMIT 1) AS EmployeeName
FROM UserName n ORDER BY n.USRN_UserCode;
