-- Schema of the index database RSToolKitDB.sdf (SQLite), made by the build with the sqlite3 command line.
-- Dates are kept as the text the program writes (Date.ToString), so that they read back as that text.
CREATE TABLE ReportServer (
    ServerID INTEGER PRIMARY KEY,
    URL TEXT
);

CREATE TABLE Reports (
    ReportID INTEGER PRIMARY KEY,
    ServerID INTEGER,
    ReportGUID TEXT,
    Path TEXT,
    CreatedBy TEXT,
    CreationDate TEXT,
    ModifiedBy TEXT,
    ModifiedDate TEXT,
    ReportName TEXT
);

CREATE TABLE Fields (
    ReportID INTEGER,
    DataSet TEXT,
    DataSource TEXT,
    Schema TEXT,
    ColumnOwner TEXT,
    ColumnName TEXT,
    TypeName TEXT
);
