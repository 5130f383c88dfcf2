-- Stand-in procedure MsgTextGetAll: every message text in the three languages.
SELECT MSGT_Code, MSGT_CategoryCode, MSGT_Desc_1, MSGT_Desc_2, MSGT_Desc_3 FROM MsgText ORDER BY MSGT_Code;
