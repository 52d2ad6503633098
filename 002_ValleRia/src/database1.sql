CREATE TABLE tblClientSettings (ID INTEGER PRIMARY KEY, Pswd TEXT, ServerName TEXT, PortNo INTEGER, X INTEGER, Y INTEGER, CloseApps BIT, LHSChoicebuttontext TEXT);
INSERT INTO tblClientSettings VALUES (1, 'override', 'localhost', 5000, 360, 360, 0, 'Will pay after use');
