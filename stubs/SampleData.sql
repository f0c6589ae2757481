-- Sample fleet for trying the program against the SQL Server stand-in (stand-in data, not a
-- real fleet): run into the server database when its Cars table is empty. The owners' names are
-- single words, as the commands split their text on spaces (FLEETCOUNT ABCTaxi Vios); the plates
-- of the cars reporting today end in a digit of each weekday's coding pair (CODINGCOUNT).
SET IDENTITY_INSERT GPSUser ON
INSERT INTO GPSUser (id, UserName, PhoneNumber, ValidFrom, ValidTo, GatewayNotification, PhoneNetwork, Phone_Network, PhoneNetworkCappingInterval) VALUES
 (1, 'ABCTaxi', '+639171234567', '2026-01-01', '2027-12-31', 'SMS', 'Globe', 1, 0),
 (2, 'MetroCabs', '+639281234567', '2026-01-01', '2027-12-31', 'SMS', 'Smart', 2, 0),
 (3, 'JuanDelaCruz', '+639991234567', '2026-01-01', '2027-12-31', NULL, NULL, NULL, NULL)
SET IDENTITY_INSERT GPSUser OFF
GO
INSERT INTO Cars (PhoneNumber, PlateNumber, Garage, Model, OwnerCode, GPSModel, SpeedLimit, UserType, LastKnownLatLonDate,
  LastKnownLatitude, LastKnownLongitude, LastKnownID, LastKnownStreet, LastKnownBarangay, LastKnownCity,
  LastKnownSpeed, LastKnownAcc, LastKnownDoor, Switch, GarageLatitude, GarageLongitude) VALUES
 ('+639170000001', 'ABC1231', 'Makati', 'Vios', 1, 1, 80, 1, DATEADD(MINUTE, -30, GETDATE()), 14.5552, 121.0240, 1001, 'Ayala Ave', 'San Lorenzo', 'Makati', 0, 0, 0, 1, 14.5547, 121.0244),
 ('+639170000002', 'ABC1234', 'Makati', 'Vios', 1, 1, 80, 1, DATEADD(MINUTE, -20, GETDATE()), 14.5549, 121.0246, 1002, 'Paseo de Roxas', 'Bel-Air', 'Makati', 12, 1, 1, 1, 14.5547, 121.0244),
 ('+639170000003', 'ABC1235', 'Makati', 'Vios', 1, 1, 80, 1, DATEADD(MINUTE, -10, GETDATE()), 14.5850, 121.0560, 1003, 'EDSA', 'Wack-Wack', 'Mandaluyong', 45, 1, 0, 1, 14.5547, 121.0244),
 ('+639170000005', 'ABC1237', 'Makati', 'Vios', 1, 1, 80, 1, DATEADD(MINUTE, -25, GETDATE()), 14.5545, 121.0242, 1005, 'Makati Ave', 'Poblacion', 'Makati', 0, 0, 0, 1, 14.5547, 121.0244),
 ('+639170000006', 'ABC1239', 'Makati', 'Vios', 1, 1, 80, 1, DATEADD(MINUTE, -5, GETDATE()), 14.5550, 121.0250, 1006, 'Ayala Ave', 'San Lorenzo', 'Makati', 8, 1, 0, 1, 14.5547, 121.0244),
 ('+639170000004', 'ABC1230', 'Makati', 'Vios', 1, 1, 80, 1, DATEADD(HOUR, -30, GETDATE()), 14.5831, 120.9794, 1004, 'Roxas Blvd', 'Ermita', 'Manila', 0, 0, 0, 1, 14.5547, 121.0244),
 ('+639280000001', 'XYZ987', 'Pasig', 'Innova', 2, 1, 80, 1, DATEADD(MINUTE, -15, GETDATE()), 14.5764, 121.0851, 2001, 'Ortigas Ave', 'San Antonio', 'Pasig', 0, 0, 0, 1, 14.5764, 121.0851)
GO
INSERT INTO LandMark (LongName, Latitude, Longitude) VALUES
 ('Ayala Triangle', 14.5560, 121.0240),
 ('SM Megamall', 14.5850, 121.0565),
 ('Rizal Park', 14.5831, 120.9794)
GO
