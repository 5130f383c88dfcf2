-- Stand-in procedure CompanyList: every company's code and names, in code order.
SELECT COMP_Code, COMP_Name_1, COMP_Name_2, COMP_Name_3 FROM Company ORDER BY COMP_Code;
