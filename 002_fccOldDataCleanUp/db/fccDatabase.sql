-- fccDatabase.fcc: the log database of the file-activity logging system (SQLite, in place of Jet).
-- AccessInfo's columns stand in the order that AccessInfoSet and RecordDataGet read them, 0 to 18.
CREATE TABLE AccessInfo (
    Kind          TEXT,
    CreateDate    DATETIME,
    UpdateDate    DATETIME,
    DeleteDate    DATETIME,
    DriveName     TEXT,
    VolLabel      TEXT,
    FileSystem    TEXT,
    SerialNo      TEXT,
    FileName      TEXT,
    FileSize      INTEGER,
    UserName      TEXT,
    MachineName   TEXT,
    IR            INTEGER,
    DR            DATETIME,
    BR            BOOLEAN,
    SR1           TEXT,
    SR2           TEXT,
    Rno           INTEGER PRIMARY KEY AUTOINCREMENT,
    OparationDate DATETIME
);
-- Departments: each department names the one above it ('' at the top).
CREATE TABLE SectionInfo (
    SectionName   TEXT PRIMARY KEY,
    ParentSection TEXT NOT NULL DEFAULT ''
);
CREATE TABLE UserSection (
    UserName      TEXT PRIMARY KEY,
    SectionName   TEXT NOT NULL
);
CREATE TABLE MachineSection (
    MachineName   TEXT PRIMARY KEY,
    SectionName   TEXT NOT NULL
);
