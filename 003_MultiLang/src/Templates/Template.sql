-- The empty project database (<project>_ml.mdb), version 2, as SQLite DDL: the source of Template.mdb.
-- The add-in converts it to version 9 on first open (clsProject.CheckDatabaseVersion).
-- Text columns compare without regard to case, as Jet does.
-- Make the file with:  sqlite3 Template.mdb < Template.sql   (and keep it writable)
CREATE TABLE GeneralAttributes (
    Name      VARCHAR(255) NOT NULL PRIMARY KEY COLLATE NOCASE,
    TextValue VARCHAR(255) COLLATE NOCASE,
    NumValue  INT
);
CREATE TABLE GeneralIds (
    StringID         INTEGER PRIMARY KEY AUTOINCREMENT,
    DontTranslate    BIT NOT NULL DEFAULT 0,
    SourceCodeString BIT NOT NULL DEFAULT 0
);
CREATE TABLE GeneralTexts (
    StringID     INT NOT NULL,
    LanguageID   INT NOT NULL,
    LanguageText TEXT COLLATE NOCASE
);
CREATE TABLE Languages (
    LanguageID   INT NOT NULL PRIMARY KEY,
    LanguageName VARCHAR(255) COLLATE NOCASE
);
CREATE TABLE Properties (
    Component VARCHAR(255) NOT NULL COLLATE NOCASE,
    Name      VARCHAR(255) NOT NULL COLLATE NOCASE,
    StringID  INT
);
INSERT INTO GeneralAttributes (Name, TextValue, NumValue) VALUES ('DatabaseVersion', '2', 2);
