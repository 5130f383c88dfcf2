-- Stand-in procedure CtrlLblList: every control caption in the three languages, with its row version.
SELECT CTLB_FormName, CTLB_InstanceName, CTLB_CtrlName, CTLB_Text_1, CTLB_Text_2, CTLB_Text_3, CTLB_RowVersion
FROM CtrlLbl ORDER BY CTLB_FormName, CTLB_InstanceName, CTLB_CtrlName;
