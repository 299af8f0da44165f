-- DataBase.Mdb: program settings beside Cargo.exe (MdlConnection.GetConnection, FrmServer,
-- FrmOpen, FrmNew). ConnectionToServer holds exactly one row (its UPDATEs have no WHERE).
-- SType False = company databases are .DAT files (no SQL Server needed); the server, when
-- chosen, is this machine. Texts are '' because the code compares them without NULL checks.
CREATE TABLE [ConnectionToServer] (
    [SType] bit NOT NULL DEFAULT 0, [OnLocalComputer] bit NOT NULL DEFAULT 0,
    [OnComputerServer] bit NOT NULL DEFAULT 0, [ServerIPAddress] nvarchar(50),
    [ServerName] nvarchar(50));
INSERT INTO [ConnectionToServer] ([SType], [OnLocalComputer], [OnComputerServer], [ServerIPAddress], [ServerName])
    VALUES (0, 1, 0, '', '');
-- Registered company databases; FrmOpen's grid reads the columns by position.
CREATE TABLE [Files] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [DataName] nvarchar(255), [FileName] nvarchar(255),
    [Type] bit NOT NULL DEFAULT 0, [SType] bit NOT NULL DEFAULT 0);
