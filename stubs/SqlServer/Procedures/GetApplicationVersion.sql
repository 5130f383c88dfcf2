-- Stand-in procedure GetApplicationVersion: the parts of the latest released application version.
SELECT VER_Major, VER_Minor, VER_Build, VER_Revision FROM AppVersion ORDER BY VER_ReleasedOn DESC LIMIT 1;
