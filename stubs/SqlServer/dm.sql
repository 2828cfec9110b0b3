-- Sample VALNEVIK DM database (SQLite) for the SQL Server stand-in: the tables and columns that CloudFiler's
-- DM queries and the stand-in's DM procedures (BuiltIn) read. Version dates are relative to the seeding.
CREATE TABLE Contact (ContactId INT PRIMARY KEY, LName TEXT, FName TEXT, Pref TEXT, LNameFName TEXT);
CREATE TABLE ClientSupplier (ClientID INT PRIMARY KEY, ContactID INT, ClientCode TEXT, ParentClientID INT);
CREATE TABLE Employee (EmployeeId INT PRIMARY KEY, UserID TEXT, Password TEXT);
CREATE TABLE EmployeeGroups (EmployeeID INT, GroupID INT);
CREATE TABLE UserProperties (EmployeeId INT, SecondKey TEXT, XMLData TEXT);
CREATE TABLE DM_TaskSecurity (TaskName TEXT, SecurityGroupID INT);
CREATE TABLE CS_Permission (Task TEXT, EmployeeId INT);
CREATE TABLE Configuration (KeyName TEXT PRIMARY KEY, KeyValue TEXT);
CREATE TABLE DM_FilingCabinet (FilingCabinetId INT PRIMARY KEY, Name TEXT);
CREATE TABLE DM_FilingCabinetSecurity (FilingCabinetID INT, SecurityGroupID INT, CanRead BIT);
CREATE TABLE DM_Document (DocumentId INT PRIMARY KEY, ContactId INT, FilingCabinetId INT, Title TEXT, IsTrashed BIT);
CREATE TABLE DM_DocumentVersion (VersionId INT, DocumentId INT, SubPath TEXT, FileName TEXT, DateCreated DATETIME, DateModified DATETIME);
CREATE TABLE ExtraField (ExtraFieldId INT PRIMARY KEY, FieldName TEXT);
CREATE TABLE ExtraValue (ExtraValueId INT PRIMARY KEY, ExtraFieldId INT, Value TEXT);
CREATE TABLE DM_ExtraDocument (DocumentId INT, ExtraValueId INT);
INSERT INTO Contact VALUES (10, 'Alder', 'Tom', 'Mr', 'Alder and Sons'), (11, 'Birch', NULL, NULL, 'Birch Holdings');
INSERT INTO ClientSupplier VALUES (100, 10, 'A001', NULL), (101, 11, 'B002', NULL), (102, 11, 'B002-1', 101);
-- jsmith may check out contacts (group 2); bjones may not; mdot signs in by token only and holds the Central task.
INSERT INTO Employee VALUES (1, 'jsmith', 'secret'), (2, 'bjones', 'letmein');
INSERT INTO EmployeeGroups VALUES (1, 2), (2, 3);
INSERT INTO UserProperties VALUES (1, 'Token', '<MyDotCredential><Username>jsmith</Username></MyDotCredential>'),
  (3, 'Token', '<MyDotCredential><Username>mdot</Username></MyDotCredential>');
INSERT INTO DM_TaskSecurity VALUES ('#Contact #Check Out', 2);
INSERT INTO CS_Permission VALUES ('#Contact #Check Out', 3);
INSERT INTO Configuration VALUES ('DMFileStoreType', 'Local'), ('DMFileStore', '/var/lib/valnevik/dmfs_vpmser'),
  ('DMFileStoreServer', '127.0.0.1'), ('DMFileStoreServerPort', '5001');
-- Group 1 is everyone's; Tax is for group 2, Partners for group 9.
INSERT INTO DM_FilingCabinet VALUES (1, 'Correspondence'), (2, 'Tax'), (3, 'Partners');
INSERT INTO DM_FilingCabinetSecurity VALUES (1, 1, 1), (2, 2, 1), (3, 9, 1);
INSERT INTO ExtraField VALUES (1, 'Year'), (2, 'Work Type');
INSERT INTO ExtraValue VALUES (1, 1, '2024'), (2, 1, '2025'), (3, 2, 'Audit'), (4, 2, 'Tax Return');
INSERT INTO DM_Document VALUES (1001, 10, 1, 'Engagement letter', 0), (1002, 10, 2, 'Tax return', 0), (1003, 10, 1, 'Old notes', 0),
  (1004, 10, 3, 'Partner memo', 0), (1005, 10, 1, 'Binned draft', 1), (1006, 11, 1, 'Invoice', 0);
INSERT INTO DM_DocumentVersion VALUES (1, 1001, 'A001', 'engagement.txt', datetime('now', 'localtime', '-3 days'), datetime('now', 'localtime', '-3 days')),
  (1, 1002, 'A001', 'return.txt', datetime('now', 'localtime', '-2 days'), datetime('now', 'localtime', '-1 days')),
  (1, 1003, 'A001', 'notes.txt', datetime('now', 'localtime', '-400 days'), datetime('now', 'localtime', '-400 days')),
  (1, 1004, 'A001', 'memo.txt', datetime('now', 'localtime', '-1 days'), datetime('now', 'localtime', '-1 days')),
  (1, 1005, 'A001', 'draft.txt', datetime('now', 'localtime', '-1 days'), datetime('now', 'localtime', '-1 days')),
  (1, 1006, 'B002', 'invoice', datetime('now', 'localtime', '-2 days'), datetime('now', 'localtime', '-2 days'));
INSERT INTO DM_ExtraDocument VALUES (1001, 2), (1001, 3), (1002, 1), (1002, 4), (1003, 1);
