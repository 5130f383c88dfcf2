-- Stand-in procedure ErrorLogAdd: records one error of a user, with the application version it ran.
INSERT INTO ErrorLog (ERRL_UserCode, ERRL_AppVersion, ERRL_Provider, ERRL_Procedure, ERRL_Message, ERRL_StackTrace, ERRL_LogDate)
VALUES (@UserCode, @AppVersion, @Provider, @Procedure, @Message, @StackTrace, datetime('now'));
