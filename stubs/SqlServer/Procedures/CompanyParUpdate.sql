-- Stand-in procedure CompanyParUpdate: sets the value and effective date of a company parameter.
UPDATE CompanyPar SET COPA_Value = @Value, COPA_EffectiveDate = @EffectiveDate
WHERE COPA_Code = @Code AND COPA_CompanyCode = @CompanyCode;
