-- Stand-in procedure GetAlertEmail: the addresses of the employees alerted by mail from form @EAFormName.
SELECT e.EMPL_Email FROM EmailAlert a JOIN EmailEmployee e ON e.EMPL_Code = a.EA_EmplCode
WHERE a.EA_FormName = @EAFormName ORDER BY e.EMPL_Code;
