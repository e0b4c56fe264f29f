-- The RES database (SQLite; the Jet replacement in stubs/OleDb reads it): sqlite3 RES.mdb < RES.sql
-- Names compare and sort without regard to case, as in Access.
CREATE TABLE UserGroups (
    userGroupID INTEGER PRIMARY KEY AUTOINCREMENT,
    userGroupDesc TEXT NOT NULL COLLATE NOCASE,
    permissionStr TEXT NOT NULL DEFAULT '0'
);
CREATE TABLE Users (
    userID INTEGER PRIMARY KEY AUTOINCREMENT,
    userName TEXT NOT NULL COLLATE NOCASE,
    userGroupID INTEGER NOT NULL REFERENCES UserGroups(userGroupID),
    password TEXT NOT NULL DEFAULT '',
    enabled INTEGER NOT NULL DEFAULT 0,
    smtpServer TEXT NOT NULL DEFAULT '',
    smtpUsername TEXT NOT NULL DEFAULT '',
    smtpPassword TEXT NOT NULL DEFAULT '',
    smtpEmailAddress TEXT NOT NULL DEFAULT '',
    smtpPort INTEGER NOT NULL DEFAULT 25,
    smtpUseSSL INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE ErrorLibrary (
    errorNo INTEGER PRIMARY KEY,
    errorDesc TEXT NOT NULL
);
CREATE TABLE ErrorLog (
    errorLogID INTEGER PRIMARY KEY AUTOINCREMENT,
    errorNo INTEGER NOT NULL,
    additionalMessage TEXT,
    codeLineNo INTEGER,
    sourceModuleName TEXT,
    exceptionMessage TEXT,
    emailed INTEGER NOT NULL DEFAULT 0,
    userID INTEGER,
    computerName TEXT,
    logDtm TEXT NOT NULL
);
-- The first group holds User Management (position 0 of permissionStr); the first user, admin, is
-- in it, and its password (admin) is stored as Common_Encrypt gives it.
INSERT INTO UserGroups (userGroupDesc, permissionStr) VALUES ('Administrators', '1');
INSERT INTO Users (userName, userGroupID, password, enabled) VALUES ('admin', 1, 'NSZTgtskHJtkTfDqMdJhNA==', 1);
