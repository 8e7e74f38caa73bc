-- Seed of TWO, the Dynamics GP sample company "Fabrikam, Inc.", for the SQL Server stand-in
-- (stubs/SqlServer). Empty for now: each job adds the tables and rows it reads.

-- [templates]
CREATE TABLE SOP40100 (
    USRDFPR1 char(21) NOT NULL,
    USRDRPR2 char(21) NOT NULL,
    USRDRPR3 char(21) NOT NULL,
    USRDRPR4 char(21) NOT NULL,
    USRDRPR5 char(21) NOT NULL,
    USRDRPR6 char(21) NOT NULL,
    USRDRPR7 char(21) NOT NULL,
    USRDRPR8 char(21) NOT NULL,
    USRDRPR9 char(21) NOT NULL,
    USRDRP10 char(21) NOT NULL,
    USRDRP11 char(21) NOT NULL,
    USRDRP12 char(21) NOT NULL,
    USRDFPR13 char(21) NOT NULL,
    USRDFPR14 char(21) NOT NULL,
    USRDFPR15 char(21) NOT NULL,
    USRDFPR16 char(21) NOT NULL,
    USRDFPR17 char(21) NOT NULL
)
INSERT INTO SOP40100 (USRDFPR1, USRDRPR2, USRDRPR3, USRDRPR4, USRDRPR5, USRDRPR6, USRDRPR7, USRDRPR8, USRDRPR9, USRDRP10, USRDRP11, USRDRP12, USRDFPR13, USRDFPR14, USRDFPR15, USRDFPR16, USRDFPR17)
    VALUES ('Region', 'Sales Channel', '', 'Promise Date', '', 'Web Order No', '', '', '', '', '', '', '', '', '', '', '')


-- [smarter]


-- [paste]


-- [paste-ps]


-- [forms]


-- [verify]


-- [web]

