-- Stand-in procedure GetCustCode: the customer of job @JOM_PrintNum.
SELECT JOM_CustCode FROM EmailJob WHERE JOM_PrintNum = @JOM_PrintNum;
