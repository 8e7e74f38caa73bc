-- Seed of DYNAMICS, the Dynamics GP system database, for the SQL Server stand-in (stubs/SqlServer).
-- Only the tables and columns the add-in reads: the system database name and the company list.
CREATE TABLE SY00100 (
    DBNAME char(15) NOT NULL
)
INSERT INTO SY00100 (DBNAME) VALUES ('DYNAMICS')

CREATE TABLE SY01500 (
    CMPANYID smallint NOT NULL,
    CMPNYNAM char(65) NOT NULL,
    INTERID char(5) NOT NULL,
    ACSEGSEP char(1) NOT NULL,
    PRIMARY KEY (CMPANYID)
)
INSERT INTO SY01500 (CMPANYID, CMPNYNAM, INTERID, ACSEGSEP) VALUES (-1, 'Fabrikam, Inc.', 'TWO', '-')

CREATE TABLE DB_Upgrade (
    db_name char(15) NOT NULL,
    PRODID smallint NOT NULL,
    db_verMajor smallint NOT NULL,
    db_verMinor smallint NOT NULL,
    db_verBuild int NOT NULL
)
INSERT INTO DB_Upgrade (db_name, PRODID, db_verMajor, db_verMinor, db_verBuild) VALUES ('DYNAMICS', 0, 18, 6, 2105)
INSERT INTO DB_Upgrade (db_name, PRODID, db_verMajor, db_verMinor, db_verBuild) VALUES ('TWO', 0, 18, 6, 2105)

-- [templates]


-- [smarter]


-- [paste]


-- [paste-ps]


-- [forms]
IF OBJECT_ID('MC40200') IS NULL CREATE TABLE MC40200 (CURNCYID char(15) NOT NULL, CRNCYDSC char(31))
IF NOT EXISTS (SELECT 1 FROM MC40200 WHERE CURNCYID = 'Z-US$') INSERT INTO MC40200 (CURNCYID, CRNCYDSC) VALUES ('Z-US$', 'US Dollars')
IF NOT EXISTS (SELECT 1 FROM MC40200 WHERE CURNCYID = 'Z-C$') INSERT INTO MC40200 (CURNCYID, CRNCYDSC) VALUES ('Z-C$', 'Canadian Dollars')


-- [verify]


-- [web]

