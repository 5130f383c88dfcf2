-- Stand-in procedure GetUserFunctionItem: the buttons granted to user @UserCode, with the form
-- and instance name of each screen.
SELECT t.TREE_Code, t.TREE_FormName, t.TREE_InstanceName, u.UFI_ButtonGroupID AS FI_ButtonGroupID, u.UFI_ButtonFunctionID AS FI_ButtonFunctionID
FROM UserFunctionItem u JOIN Tree t ON t.TREE_Code = u.UFI_TreeCode
WHERE u.UFI_UserCode = @UserCode
ORDER BY t.TREE_Code, u.UFI_ButtonGroupID, u.UFI_ButtonFunctionID;
