-- Stand-in procedure CompanyGetAll: every company, in code order (GD, HK, SZ), as Company expects.
SELECT * FROM Company ORDER BY COMP_Code;
