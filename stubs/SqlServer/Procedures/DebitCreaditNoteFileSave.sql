-- Stand-in procedure DebitCreaditNoteFileSave: ADD gives the note its next file line and returns its
-- number in @LineNo; EDIT changes the description of line @LineNo only while its row version is
-- still @RowVersion. @SaveMode arrives as char(10), padded with spaces.
INSERT INTO DebitNoteFile (DNF_RefNo, DNF_LineNo, DNF_Desc, DNF_ActionBy, DNF_RowVersion)
SELECT @RefNo, (SELECT COALESCE(MAX(DNF_LineNo), 0) + 1 FROM DebitNoteFile WHERE DNF_RefNo = @RefNo), @Desc, @ActionBy,
       (SELECT COALESCE(MAX(DNF_RowVersion), 0) + 1 FROM DebitNoteFile)
WHERE rtrim(@SaveMode) = 'ADD';
UPDATE DebitNoteFile SET DNF_Desc = @Desc, DNF_ActionBy = @ActionBy,
       DNF_RowVersion = (SELECT MAX(DNF_RowVersion) + 1 FROM DebitNoteFile)
WHERE rtrim(@SaveMode) = 'EDIT' AND DNF_RefNo = @RefNo AND DNF_LineNo = @LineNo
  AND printf('%016X', DNF_RowVersion) = hex(@RowVersion);
SELECT CASE WHEN rtrim(@SaveMode) = 'ADD' THEN (SELECT MAX(DNF_LineNo) FROM DebitNoteFile WHERE DNF_RefNo = @RefNo)
            ELSE @LineNo END AS "LineNo";
