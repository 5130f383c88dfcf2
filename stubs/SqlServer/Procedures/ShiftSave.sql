-- Stand-in procedure ShiftSave (ADD mode): adds a work shift with its three descriptions and suspend flag.
INSERT INTO Shift SELECT @Code, @Desc1, @Desc2, @Desc3, @IsSuspend, @ActionBy, 1 WHERE @SaveMode = 'ADD';
