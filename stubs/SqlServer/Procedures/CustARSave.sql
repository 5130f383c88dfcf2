-- Stand-in procedure CustARSave: stores one customer invoice receivable (replacing the invoice of the
-- same number).
INSERT OR REPLACE INTO CustAR VALUES (@InvNo, @InvType, @InvDate, @DueDate, @CUSTCode, @FiscalMonth, @Voucher,
  @CurrCode, @ExchRate, @Amount, @UnpaidAmt, @PaytermCode, @Remarks);
