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
CREATE TABLE ASIEXP81 (
    DEX_ROW_ID int IDENTITY(1,1) NOT NULL,
    ASI_Favorite_Dict_ID smallint NOT NULL,
    ASI_Favorite_Type smallint NOT NULL,
    ASI_Favorite_Save_Level smallint NOT NULL,
    CMPANYID smallint NOT NULL,
    USRCLASS char(15) NOT NULL DEFAULT '',
    USERID char(15) NOT NULL DEFAULT '',
    ASI_Favorite_Name char(81) NOT NULL,
    ASI_Field_Dict_ID_1 smallint NOT NULL DEFAULT 0,
    ASI_Field_List_1 smallint NOT NULL DEFAULT 0,
    ASI_Search_Type_1 smallint NOT NULL DEFAULT 0,
    ASI_Match_Case_1 tinyint NOT NULL DEFAULT 0,
    ASI_Start_Date_Token_DDL_1 smallint NOT NULL DEFAULT 0,
    ASI_Start_Date_1 datetime NOT NULL DEFAULT '1900-01-01',
    ASI_Start_DDL_1 smallint NOT NULL DEFAULT 0,
    ASI_String_Start_1 char(81) NOT NULL DEFAULT '',
    ASI_End_Date_Token_DDL_1 smallint NOT NULL DEFAULT 0,
    ASI_End_Date_1 datetime NOT NULL DEFAULT '1900-01-01',
    ASI_End_DDL_1 smallint NOT NULL DEFAULT 0,
    ASI_String_End_1 char(81) NOT NULL DEFAULT '',
    ASI_Search_From_Str_1 char(81) NOT NULL DEFAULT '',
    ASI_Search_To_Str_1 char(81) NOT NULL DEFAULT '',
    ASI_Field_Comparison_1 tinyint NOT NULL DEFAULT 0,
    ASI_Start_Comp_Field_ID_1 smallint NOT NULL DEFAULT 0,
    ASI_Start_Comp_Field_Dic_1 smallint NOT NULL DEFAULT 0,
    ASI_End_Comp_Field_ID_1 smallint NOT NULL DEFAULT 0,
    ASI_End_Comp_Field_Dict_1 smallint NOT NULL DEFAULT 0,
    ASI_START_ACCOUNT_NUMBER_1_1 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_1_1 char(9) NOT NULL DEFAULT '',
    ASI_START_ACCOUNT_NUMBER_1_2 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_1_2 char(9) NOT NULL DEFAULT '',
    ASI_START_ACCOUNT_NUMBER_1_3 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_1_3 char(9) NOT NULL DEFAULT '',
    ASI_Field_Dict_ID_2 smallint NOT NULL DEFAULT 0,
    ASI_Field_List_2 smallint NOT NULL DEFAULT 0,
    ASI_Search_Type_2 smallint NOT NULL DEFAULT 0,
    ASI_Match_Case_2 tinyint NOT NULL DEFAULT 0,
    ASI_Start_Date_Token_DDL_2 smallint NOT NULL DEFAULT 0,
    ASI_Start_Date_2 datetime NOT NULL DEFAULT '1900-01-01',
    ASI_Start_DDL_2 smallint NOT NULL DEFAULT 0,
    ASI_String_Start_2 char(81) NOT NULL DEFAULT '',
    ASI_End_Date_Token_DDL_2 smallint NOT NULL DEFAULT 0,
    ASI_End_Date_2 datetime NOT NULL DEFAULT '1900-01-01',
    ASI_End_DDL_2 smallint NOT NULL DEFAULT 0,
    ASI_String_End_2 char(81) NOT NULL DEFAULT '',
    ASI_Search_From_Str_2 char(81) NOT NULL DEFAULT '',
    ASI_Search_To_Str_2 char(81) NOT NULL DEFAULT '',
    ASI_Field_Comparison_2 tinyint NOT NULL DEFAULT 0,
    ASI_Start_Comp_Field_ID_2 smallint NOT NULL DEFAULT 0,
    ASI_Start_Comp_Field_Dic_2 smallint NOT NULL DEFAULT 0,
    ASI_End_Comp_Field_ID_2 smallint NOT NULL DEFAULT 0,
    ASI_End_Comp_Field_Dict_2 smallint NOT NULL DEFAULT 0,
    ASI_START_ACCOUNT_NUMBER_2_1 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_2_1 char(9) NOT NULL DEFAULT '',
    ASI_START_ACCOUNT_NUMBER_2_2 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_2_2 char(9) NOT NULL DEFAULT '',
    ASI_START_ACCOUNT_NUMBER_2_3 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_2_3 char(9) NOT NULL DEFAULT '',
    ASI_Field_Dict_ID_3 smallint NOT NULL DEFAULT 0,
    ASI_Field_List_3 smallint NOT NULL DEFAULT 0,
    ASI_Search_Type_3 smallint NOT NULL DEFAULT 0,
    ASI_Match_Case_3 tinyint NOT NULL DEFAULT 0,
    ASI_Start_Date_Token_DDL_3 smallint NOT NULL DEFAULT 0,
    ASI_Start_Date_3 datetime NOT NULL DEFAULT '1900-01-01',
    ASI_Start_DDL_3 smallint NOT NULL DEFAULT 0,
    ASI_String_Start_3 char(81) NOT NULL DEFAULT '',
    ASI_End_Date_Token_DDL_3 smallint NOT NULL DEFAULT 0,
    ASI_End_Date_3 datetime NOT NULL DEFAULT '1900-01-01',
    ASI_End_DDL_3 smallint NOT NULL DEFAULT 0,
    ASI_String_End_3 char(81) NOT NULL DEFAULT '',
    ASI_Search_From_Str_3 char(81) NOT NULL DEFAULT '',
    ASI_Search_To_Str_3 char(81) NOT NULL DEFAULT '',
    ASI_Field_Comparison_3 tinyint NOT NULL DEFAULT 0,
    ASI_Start_Comp_Field_ID_3 smallint NOT NULL DEFAULT 0,
    ASI_Start_Comp_Field_Dic_3 smallint NOT NULL DEFAULT 0,
    ASI_End_Comp_Field_ID_3 smallint NOT NULL DEFAULT 0,
    ASI_End_Comp_Field_Dict_3 smallint NOT NULL DEFAULT 0,
    ASI_START_ACCOUNT_NUMBER_3_1 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_3_1 char(9) NOT NULL DEFAULT '',
    ASI_START_ACCOUNT_NUMBER_3_2 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_3_2 char(9) NOT NULL DEFAULT '',
    ASI_START_ACCOUNT_NUMBER_3_3 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_3_3 char(9) NOT NULL DEFAULT '',
    ASI_Field_Dict_ID_4 smallint NOT NULL DEFAULT 0,
    ASI_Field_List_4 smallint NOT NULL DEFAULT 0,
    ASI_Search_Type_4 smallint NOT NULL DEFAULT 0,
    ASI_Match_Case_4 tinyint NOT NULL DEFAULT 0,
    ASI_Start_Date_Token_DDL_4 smallint NOT NULL DEFAULT 0,
    ASI_Start_Date_4 datetime NOT NULL DEFAULT '1900-01-01',
    ASI_Start_DDL_4 smallint NOT NULL DEFAULT 0,
    ASI_String_Start_4 char(81) NOT NULL DEFAULT '',
    ASI_End_Date_Token_DDL_4 smallint NOT NULL DEFAULT 0,
    ASI_End_Date_4 datetime NOT NULL DEFAULT '1900-01-01',
    ASI_End_DDL_4 smallint NOT NULL DEFAULT 0,
    ASI_String_End_4 char(81) NOT NULL DEFAULT '',
    ASI_Search_From_Str_4 char(81) NOT NULL DEFAULT '',
    ASI_Search_To_Str_4 char(81) NOT NULL DEFAULT '',
    ASI_Field_Comparison_4 tinyint NOT NULL DEFAULT 0,
    ASI_Start_Comp_Field_ID_4 smallint NOT NULL DEFAULT 0,
    ASI_Start_Comp_Field_Dic_4 smallint NOT NULL DEFAULT 0,
    ASI_End_Comp_Field_ID_4 smallint NOT NULL DEFAULT 0,
    ASI_End_Comp_Field_Dict_4 smallint NOT NULL DEFAULT 0,
    ASI_START_ACCOUNT_NUMBER_4_1 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_4_1 char(9) NOT NULL DEFAULT '',
    ASI_START_ACCOUNT_NUMBER_4_2 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_4_2 char(9) NOT NULL DEFAULT '',
    ASI_START_ACCOUNT_NUMBER_4_3 char(9) NOT NULL DEFAULT '',
    ASI_END_ACCOUNT_NUMBER_4_3 char(9) NOT NULL DEFAULT '',
    ASI_Search_Logic_Type smallint NOT NULL DEFAULT 0,
    ASI_Max_Records int NOT NULL DEFAULT 0,
    ASI_Sort_Dict_ID smallint NOT NULL DEFAULT 0,
    ASI_Sort_Field smallint NOT NULL DEFAULT 0,
    ASI_Sort_Type smallint NOT NULL DEFAULT 0
)
INSERT INTO ASIEXP81 (ASI_Favorite_Dict_ID, ASI_Favorite_Type, ASI_Favorite_Save_Level, CMPANYID, ASI_Favorite_Name) VALUES (0, 1, 0, 0, 'Customers')
INSERT INTO ASIEXP81 (ASI_Favorite_Dict_ID, ASI_Favorite_Type, ASI_Favorite_Save_Level, CMPANYID, ASI_Favorite_Name, ASI_Field_List_1, ASI_Search_Type_1, ASI_String_Start_1) VALUES (0, 1, 2, -1, 'Chicago Customers', 4, 2, 'Chicago')
INSERT INTO ASIEXP81 (ASI_Favorite_Dict_ID, ASI_Favorite_Type, ASI_Favorite_Save_Level, CMPANYID, ASI_Favorite_Name, ASI_Field_List_1, ASI_Search_Type_1, ASI_String_Start_1, ASI_Field_List_2, ASI_Search_Type_2, ASI_String_Start_2, ASI_Search_Logic_Type) VALUES (0, 1, 2, -1, 'Chicago or Dallas Customers', 4, 2, 'Chicago', 4, 2, 'Dallas', 2)

CREATE TABLE ASIEXP86 (
    ASI_Favorite_Dict_ID smallint NOT NULL,
    ASI_Favorite_Type smallint NOT NULL,
    ASI_Favorite_Name char(81) NOT NULL,
    ASI_Field_Sequence smallint NOT NULL,
    ASI_Field_Number smallint NOT NULL,
    ASI_Column_Display_Name char(81) NOT NULL
)
INSERT INTO ASIEXP86 VALUES (0, 1, 'Customers', 1, 1, 'Customer Number')
INSERT INTO ASIEXP86 VALUES (0, 1, 'Customers', 2, 2, 'Customer Name')
INSERT INTO ASIEXP86 VALUES (0, 1, 'Customers', 3, 3, 'Customer Class')
INSERT INTO ASIEXP86 VALUES (0, 1, 'Customers', 4, 5, 'Created Date')
INSERT INTO ASIEXP86 VALUES (0, 1, 'Chicago Customers', 1, 1, 'Customer Number')
INSERT INTO ASIEXP86 VALUES (0, 1, 'Chicago Customers', 2, 2, 'Customer Name')
INSERT INTO ASIEXP86 VALUES (0, 1, 'Chicago Customers', 3, 4, 'City')
INSERT INTO ASIEXP86 VALUES (0, 1, 'Chicago or Dallas Customers', 1, 1, 'Customer Number')
INSERT INTO ASIEXP86 VALUES (0, 1, 'Chicago or Dallas Customers', 2, 2, 'Customer Name')
INSERT INTO ASIEXP86 VALUES (0, 1, 'Chicago or Dallas Customers', 3, 4, 'City')

CREATE TABLE ASITAB20 (
    ASI_Favorite_Dict_ID smallint NOT NULL,
    ASI_Favorite_Type smallint NOT NULL,
    ASI_Field_Number smallint NOT NULL,
    ASI_Field_Name char(81) NOT NULL,
    ASI_Field_Display_name char(81) NOT NULL,
    ASI_Field_Datatype smallint NOT NULL
)
INSERT INTO ASITAB20 VALUES (0, 1, 1, 'Customer Number', 'Customer Number', 0)
INSERT INTO ASITAB20 VALUES (0, 1, 2, 'Customer Name', 'Customer Name', 0)
INSERT INTO ASITAB20 VALUES (0, 1, 3, 'Customer Class', 'Customer Class', 0)
INSERT INTO ASITAB20 VALUES (0, 1, 4, 'City', 'City', 0)
INSERT INTO ASITAB20 VALUES (0, 1, 5, 'Created Date', 'Created Date', 3)

CREATE TABLE ASITAB30 (
    UNTRSVAL char(255) NOT NULL,
    TRANSVAL char(255) NOT NULL
)

CREATE TABLE ADH00101 (
    ASI_Favorite_Dict_ID smallint NOT NULL,
    ASI_Favorite_Type smallint NOT NULL,
    ASI_Sequence smallint NOT NULL,
    ADHFieldDisplayName char(81) NOT NULL,
    ASI_Field_DataType smallint NOT NULL
)


-- [paste]


-- [paste-ps]


-- [forms]
IF OBJECT_ID('MC40200') IS NULL CREATE TABLE MC40200 (CURNCYID char(15) NOT NULL, CRNCYDSC char(31))
IF NOT EXISTS (SELECT 1 FROM MC40200 WHERE CURNCYID = 'Z-US$') INSERT INTO MC40200 (CURNCYID, CRNCYDSC) VALUES ('Z-US$', 'US Dollars')
IF NOT EXISTS (SELECT 1 FROM MC40200 WHERE CURNCYID = 'Z-C$') INSERT INTO MC40200 (CURNCYID, CRNCYDSC) VALUES ('Z-C$', 'Canadian Dollars')


-- [verify]


-- [web]

