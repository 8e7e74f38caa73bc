-- Seed of TWO, the Dynamics GP sample company "Fabrikam, Inc.", for the SQL Server stand-in
-- (stubs/SqlServer). Empty for now: each job adds the tables and rows it reads.

-- [templates]


-- [smarter]
CREATE TABLE SY00100 (
    DBNAME char(15) NOT NULL
)
INSERT INTO SY00100 (DBNAME) VALUES ('DYNAMICS')

CREATE TABLE SY00300 (
    SGMTNUMB smallint NOT NULL,
    SGMTNAME char(15) NOT NULL,
    LNGTH smallint NOT NULL
)
INSERT INTO SY00300 VALUES (1, 'Division', 3)
INSERT INTO SY00300 VALUES (2, 'Account', 4)
INSERT INTO SY00300 VALUES (3, 'Department', 2)

CREATE TABLE RM00101 (
    CUSTNMBR char(15) NOT NULL,
    CUSTNAME char(65) NOT NULL,
    CUSTCLAS char(15) NOT NULL,
    CITY char(35) NOT NULL,
    CREATDDT datetime NOT NULL
)
INSERT INTO RM00101 VALUES ('AARONFIT0001', 'Aaron Fitz Electrical', 'USA-ILMO-T1', 'Chicago', '2017-04-12')
INSERT INTO RM00101 VALUES ('ADAMPARK0001', 'Adam Park Resort', 'USA-TXTX-T2', 'Dallas', '2017-04-15')
INSERT INTO RM00101 VALUES ('ADVANCED0001', 'Advanced Paper Co.', 'USA-ILMO-T1', 'Chicago', '2017-05-02')
INSERT INTO RM00101 VALUES ('ALTONMAN0001', 'Alton Manufacturing', 'USA-ULOH-T3', 'Columbus', '2017-05-20')

GO
CREATE VIEW Customers AS SELECT CUSTNMBR AS [Customer Number], CUSTNAME AS [Customer Name], CUSTCLAS AS [Customer Class], CITY AS [City], CREATDDT AS [Created Date] FROM RM00101
GO


-- [paste]


-- [paste-ps]


-- [forms]


-- [verify]


-- [web]

