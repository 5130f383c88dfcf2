-- Stand-in procedure GetApplicationVersion: the parts of the newest released version.
SELECT VER_Major, VER_Minor, VER_Build, VER_Revision FROM ApplicationVersion ORDER BY VER_ReleaseDate DESC LIMIT 1;
