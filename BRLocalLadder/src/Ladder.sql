-- The ladder table LocalLadder reads and writes (Local Ladder tab: Table Name "Ladder").
-- SQLite (MS Access type):  sqlite3 MyLad.mdb < Ladder.sql
-- MariaDB (My Sql type):    mariadb DBNAME < Ladder.sql
CREATE TABLE Ladder (
    pName VARCHAR(64) NOT NULL PRIMARY KEY,
    pKills INTEGER NOT NULL DEFAULT 0,
    pDeaths INTEGER NOT NULL DEFAULT 0,
    pScore INTEGER NOT NULL DEFAULT 0,
    pLadder INTEGER NOT NULL DEFAULT 0,
    pGDI INTEGER NOT NULL DEFAULT 0,
    pNod INTEGER NOT NULL DEFAULT 0
);
