-- Seed of TWO, the Dynamics GP sample company "Fabrikam, Inc.", for the SQL Server stand-in
-- (stubs/SqlServer). Empty for now: each job adds the tables and rows it reads.

-- [templates]


-- [smarter]


-- [paste]


-- [paste-ps]


-- [forms]


-- [verify]


-- [web]

