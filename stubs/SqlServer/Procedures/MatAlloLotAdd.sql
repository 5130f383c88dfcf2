-- Stand-in procedure MatAlloLotAdd: allocation @MANum takes @AlloQty of lot @LotNum of item
-- @ItemNum. The row goes in first. When the lot's allocations then pass the lot's quantity the
-- answer is QTYOVER with the quantity asked and what the lot had left (the caller's transaction
-- undoes the row); otherwise SP_RETURN is what the lot has left now.
INSERT INTO MatAlloLot (MAL_MANum, MAL_ItemNum, MAL_LotNum, MAL_AlloQty) VALUES (@MANum, @ItemNum, @LotNum, @AlloQty);
WITH Lot AS (SELECT
    COALESCE((SELECT LOT_Qty FROM ItemLot WHERE LOT_ItemNum = @ItemNum AND LOT_LotNum = @LotNum), 0) AS Qty,
    (SELECT COALESCE(SUM(MAL_AlloQty), 0) FROM MatAlloLot WHERE MAL_ItemNum = @ItemNum AND MAL_LotNum = @LotNum AND MAL_MANum <> @MANum) AS Others,
    (SELECT MAL_AlloQty FROM MatAlloLot WHERE MAL_MANum = @MANum AND MAL_ItemNum = @ItemNum AND MAL_LotNum = @LotNum) AS Asked)
SELECT 'QTYOVER' AS SP_ERROR, CAST(@AlloQty AS TEXT) AS SP_SUB1, CAST(Qty - Others AS TEXT) AS SP_SUB2 FROM Lot WHERE Others + Asked > Qty;
WITH Lot AS (SELECT
    COALESCE((SELECT LOT_Qty FROM ItemLot WHERE LOT_ItemNum = @ItemNum AND LOT_LotNum = @LotNum), 0) AS Qty,
    (SELECT COALESCE(SUM(MAL_AlloQty), 0) FROM MatAlloLot WHERE MAL_ItemNum = @ItemNum AND MAL_LotNum = @LotNum) AS Taken)
SELECT CAST(Qty - Taken AS TEXT) AS SP_RETURN FROM Lot WHERE Taken <= Qty;
