-- Stand-in procedure SplitString: the parts of @exp between the @delimiter texts, trimmed, in order, empty parts left out.
WITH RECURSIVE Parts(Item, Rest) AS (
  SELECT NULL, @exp || @delimiter
  UNION ALL
  SELECT substr(Rest, 1, instr(Rest, @delimiter) - 1), substr(Rest, instr(Rest, @delimiter) + length(@delimiter))
  FROM Parts WHERE Rest <> '')
SELECT trim(Item) AS Item FROM Parts WHERE trim(Item) <> '';
