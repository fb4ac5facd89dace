-- Schema of the template database DalriZo.sdf shipped beside DalriZo.exe (built from this file
-- with the sqlite3 CLI at build time; IndexerDB.NewProc copies it into the data folder).
-- Index tables (IndexerEngine, downloads) and search-session tables (SearchDB) live in one file.
-- Text columns compare without case, as SQL Server Compact does.

-- The index: every folder and file of the fixed drives, with MD5 hash and NTFS file id.
CREATE TABLE IndexerFolders (
    FolderID INTEGER PRIMARY KEY AUTOINCREMENT,
    MachineID INT DEFAULT 0,
    FolderPath NVARCHAR(255) COLLATE NOCASE);
CREATE INDEX IX_IndexerFolders_FolderPath ON IndexerFolders (FolderPath);

CREATE TABLE IndexerFiles (
    FileID INTEGER PRIMARY KEY AUTOINCREMENT,
    FileName NVARCHAR(255) COLLATE NOCASE,
    FolderID BIGINT,
    FileSize BIGINT,
    ModDate DATETIME,
    NTFSNumOfLinks INT,
    NTFSDriveSN INT,
    NTFSIndex BIGINT,
    Hash NCHAR(32) COLLATE NOCASE,
    NTFSIndexHigh BIGINT,
    NTFSIndexLow BIGINT,
    ComputeHashStatus BIT DEFAULT 0);
CREATE INDEX IX_IndexerFiles_FolderID ON IndexerFiles (FolderID);
CREATE INDEX IX_IndexerFiles_Hash ON IndexerFiles (Hash);

-- One row; the four phase flags start at 0 (not done).
CREATE TABLE IndexerStatus (
    ID INT PRIMARY KEY,
    FolderScanStatus BIT DEFAULT 0,
    FileScanStatus BIT DEFAULT 0,
    LastComputeFilePath NVARCHAR(255) COLLATE NOCASE,
    LastComputeFileID BIGINT,
    ComputeHashStatus BIT DEFAULT 0,
    ComputeNTFSStatus BIT DEFAULT 0);
INSERT INTO IndexerStatus (ID, FolderScanStatus, FileScanStatus, LastComputeFilePath, LastComputeFileID, ComputeHashStatus, ComputeNTFSStatus)
    VALUES (1, 0, 0, NULL, 0, 0, 0);

CREATE TABLE IndexerDupeGroups (
    DupeGroupID BIGINT,
    FileID BIGINT PRIMARY KEY);

-- The search session: the groups of the last search and their marks (saved as a session).
CREATE TABLE Folders (
    FolderID INTEGER PRIMARY KEY AUTOINCREMENT,
    FolderPath NVARCHAR(255) COLLATE NOCASE,
    SourceType INT DEFAULT 0);

CREATE TABLE Files (
    FileID INTEGER PRIMARY KEY AUTOINCREMENT,
    FileName NVARCHAR(255) COLLATE NOCASE,
    FolderID BIGINT,
    FileSize BIGINT,
    ModDate DATETIME,
    Hash NCHAR(32) COLLATE NOCASE,
    NTFSIndexHigh BIGINT,
    NTFSIndexLow BIGINT,
    NTFSNumOfLinks INT,
    NTFSDriveSN INT,
    SourceType INT DEFAULT 0,
    DupeGroupID BIGINT,
    Marked BIT DEFAULT 0);
CREATE INDEX IX_Files_DupeGroupID ON Files (DupeGroupID);
CREATE INDEX IX_Files_FolderID ON Files (FolderID);

CREATE TABLE DupeGroups (
    DupeGroupID INTEGER PRIMARY KEY AUTOINCREMENT,
    Hash NCHAR(32) COLLATE NOCASE,
    FileSize BIGINT,
    NumOfFiles INT);

CREATE TABLE FoldersToMark (
    FolderID INTEGER PRIMARY KEY AUTOINCREMENT,
    FolderPath NVARCHAR(255) COLLATE NOCASE);

CREATE TABLE Hashes (
    FileID BIGINT,
    HashValue NCHAR(32) COLLATE NOCASE);

CREATE TABLE MP3Item (
    FileID BIGINT PRIMARY KEY,
    Title NVARCHAR(255) COLLATE NOCASE,
    Artist NVARCHAR(255) COLLATE NOCASE,
    Album NVARCHAR(255) COLLATE NOCASE);

-- Outlook items (mail mode; kept so the schema reads complete).
CREATE TABLE MailItems (
    EntryID NVARCHAR(255) COLLATE NOCASE PRIMARY KEY,
    FileID BIGINT,
    MailFolder NVARCHAR(255) COLLATE NOCASE,
    Subject NVARCHAR(255) COLLATE NOCASE);

CREATE TABLE MailFolders (
    EntryID NVARCHAR(255) COLLATE NOCASE PRIMARY KEY,
    FolderPath NVARCHAR(255) COLLATE NOCASE);

CREATE TABLE DupeMails (
    DupeGroupID BIGINT,
    EntryID NVARCHAR(255) COLLATE NOCASE);

CREATE TABLE Paging (
    PageID INTEGER PRIMARY KEY AUTOINCREMENT,
    FileID BIGINT);

-- The toolbar's search keywords.
CREATE TABLE SearchHistory (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    title NVARCHAR(255) COLLATE NOCASE);

CREATE TABLE version (
    versionNumber NVARCHAR(20));
INSERT INTO version (versionNumber) VALUES ('1.0');
