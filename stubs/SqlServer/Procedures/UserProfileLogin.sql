-- Stand-in procedure UserProfileLogin: the profile of the login in the company when the password matches.
SELECT USRP_UserCode, USRP_CompanyCode, USRP_EmplCode, USRP_DeptCode
FROM UserProfile
WHERE USRP_LoginID = @UserName AND USRP_CompanyCode = @CompanyCode AND USRP_Password = @Password;
