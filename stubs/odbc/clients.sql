-- Sample client list for the ODBC DSN the client list reads (stands in for a firm's client database).
CREATE TABLE Clients (ClientCode TEXT PRIMARY KEY, ClientName TEXT, CFPath TEXT);
INSERT INTO Clients VALUES ('A001', 'Alder and Sons', 'A001');
INSERT INTO Clients VALUES ('B002', 'Birch Holdings', 'B002');
INSERT INTO Clients VALUES ('C003', 'Cedar Partners', NULL);
CREATE VIEW ClientList AS SELECT ClientCode, ClientName, CFPath FROM Clients;
