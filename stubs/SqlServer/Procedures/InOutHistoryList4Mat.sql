-- Stand-in procedure InOutHistoryList4Mat: the in/out history of one item of one material type (of
-- one model, or of all when @ModelNum is empty), by date, with the type named in the language asked.
SELECT h.IOH_TxDate AS TxDate,
       CASE @LangSeqNum WHEN 2 THEN t.MATT_Desc_2 WHEN 3 THEN t.MATT_Desc_3 ELSE t.MATT_Desc_1 END AS MatType,
       h.IOH_ModelNum AS ModelNum, h.IOH_InQty AS InQty, h.IOH_OutQty AS OutQty
FROM InOutHistory h JOIN MatType t ON t.MATT_Code = h.IOH_MatTypeCode
WHERE h.IOH_MatTypeCode = @MatTypeCode AND h.IOH_ItemNum = @ItemNum AND (@ModelNum = '' OR h.IOH_ModelNum = @ModelNum)
ORDER BY h.IOH_TxDate;
