-- Stand-in procedure EmailErrorLog: records a mail that could not be sent.
INSERT INTO EmailErrorLog (EE_ErrorMessage, EE_Subject, EE_Body, EE_To, EE_Date)
VALUES (@EE_ErrorMessage, @EE_Subject, @EE_Body, @EE_To, datetime('now'));
