-- Stand-in procedure LanguageListCombo: the languages for a combo box, in sequence order.
SELECT LANG_SeqNum, LANG_Desc FROM Language ORDER BY LANG_SeqNum;
