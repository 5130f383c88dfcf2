-- Stand-in procedure CompanyParGetAll: the parameters of one company.
SELECT COPA_Code, COPA_EffectiveDate, COPA_Value FROM CompanyPar WHERE COPA_CompanyCode = @CompanyCode ORDER BY COPA_Code;
