-- Stand-in procedure GetBookPartInfo: in @BookPartCode, the book part of one book line of a sales
-- order detail line whose group and version match; the input value stays when there is none.
SELECT COALESCE((SELECT SOBP_BookPartCode FROM SOBookPart
                 WHERE SOBP_SONum = @SO AND SOBP_DLineNum = @SODLineNum AND SOBP_BLineNum = @SODBLineNum
                   AND SOBP_GNo = @G_No AND SOBP_Version = @Version), @BookPartCode) AS BookPartCode;
