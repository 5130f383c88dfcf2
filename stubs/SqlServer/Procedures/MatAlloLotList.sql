-- Stand-in procedure MatAlloLotList: the lots of item @ItemNumActual with what each has left, then
-- the lots of that item that allocation @MANum takes.
SELECT LOT_LotNum, LOT_Qty,
  LOT_Qty - (SELECT COALESCE(SUM(MAL_AlloQty), 0) FROM MatAlloLot WHERE MAL_ItemNum = LOT_ItemNum AND MAL_LotNum = LOT_LotNum) AS LOT_FreeQty
FROM ItemLot WHERE LOT_ItemNum = @ItemNumActual ORDER BY LOT_LotNum;
SELECT MAL_MANum, MAL_LotNum, MAL_AlloQty FROM MatAlloLot WHERE MAL_MANum = @MANum AND MAL_ItemNum = @ItemNumActual ORDER BY MAL_LotNum;
