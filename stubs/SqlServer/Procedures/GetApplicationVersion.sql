-- Stand-in procedure GetApplicationVersion: the newest version row of the front end.
SELECT VER_Major, VER_Minor, VER_Build, VER_Revision FROM AppVersion
ORDER BY VER_Major DESC, VER_Minor DESC, VER_Build DESC, VER_Revision DESC LIMIT 1;
