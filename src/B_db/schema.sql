CREATE TABLE mstPass (SerialNo TEXT, RemoveKey TEXT, PublishDay TEXT);
CREATE TABLE MainPC (MAC_Address TEXT);
CREATE TABLE SubPC (ID INTEGER PRIMARY KEY, Name TEXT, MAC_Address TEXT, Active BOOLEAN);
CREATE TABLE SystemInfo (Restriction INTEGER);
INSERT INTO SystemInfo (Restriction) VALUES (5);
