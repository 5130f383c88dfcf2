-- Stand-in procedure AlertMsgInCount: how many alert messages employee @Receiver has, as SP_RETURN.
SELECT COUNT(*) AS SP_RETURN FROM AlertMsg WHERE ALMS_Receiver = @Receiver;
