-- Makes a database of the layout that DI5_SelectionList reads when such a file is picked: its
-- table prefix in DB_Available_Databases and its language codes in <prefix>_Language.
CREATE TABLE DB_Available_Databases (DB_Prefix TEXT(50));
INSERT INTO DB_Available_Databases (DB_Prefix) VALUES ('UT');
CREATE TABLE UT_Language (Language_Code TEXT(10));
INSERT INTO UT_Language (Language_Code) VALUES ('en');
INSERT INTO UT_Language (Language_Code) VALUES ('fr');
