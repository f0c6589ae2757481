-- Sample phone prefixes for trying the program against the SQL Server stand-in (stand-in data):
-- run into the local database when libPhoneNetwork is empty.
INSERT INTO libPhoneNetwork (PhoneNetwork, PhonePrefix) VALUES ('Globe', '917'), ('Smart', '928'), ('Sun', '922')
GO
