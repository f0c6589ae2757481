''' <summary>The fleet each test starts from: users, cars near their garage, landmarks, prefixes.</summary>
Public Module Fleet
    ''' <summary>
    ''' Every car's stored garage is this point, and the cars and the first landmark are placed by
    ''' small offsets from it.
    ''' </summary>
    Public ReadOnly GarageLat As Double = 14.5547
    Public ReadOnly GarageLon As Double = 121.0244

    ''' <summary>The plate digit that today's number coding bans ("" on a weekend).</summary>
    Public Function CodedDigit() As String
        ' Choose counts from 1 while DayOfWeek counts Sunday as 0: Wednesday is 3 and picks the
        ' fourth choice, 5, while Sunday and Saturday pick the empty string.
        Return Choose(Now.DayOfWeek + 1, "", "1", "3", "5", "7", "9", "")
    End Function

    Public Sub Reset()
        MainForm()
        ' The server tables are emptied before seeding, so the row counts the tests assert come
        ' only from this seed and the test itself.
        Exec(ServerDB, "DELETE FROM Messages; DELETE FROM Cars; DELETE FROM GPSUser; DELETE FROM LandMark")
        ' IDENTITY_INSERT pins the user ids at 1, 2 and 3, which the tests use directly as
        ' GPSUser_ID values; user 3 gets no network.
        Exec(ServerDB, "SET IDENTITY_INSERT GPSUser ON " &
             "INSERT INTO GPSUser (id, UserName, PhoneNumber, ValidFrom, Phone_Network, PhoneNetwork) VALUES " &
             "(1, 'ABCTaxi', '+639171234567', @p0, 1, 'Globe'), (2, 'MetroCabs', '+639281234567', @p0, 2, 'Smart'), " &
             "(3, 'JuanDelaCruz', '+639991234567', @p0, NULL, NULL) " &
             "SET IDENTITY_INSERT GPSUser OFF", New Date(2026, 1, 1))
        ' Weekends fall back to 1 so the seeded coded plates keep a final digit.
        Dim digit As String = If(CodedDigit() = "", "1", CodedDigit())
        ' About 44 m north of the garage (0.0004 degrees) and 0.0009 degrees, about 100 m, from
        ' the first landmark.
        AddCar("ABC12" & digit, "Vios", 1, Now.AddMinutes(-30), GarageLat + 0.0004, GarageLon, 0, 0, 0)
        ' About 3.3 km north and 3.2 km east, moving at 45, with the door and engine flags set.
        AddCar("ABC13" & digit, "Vios", 1, Now.AddMinutes(-20), GarageLat + 0.03, GarageLon + 0.03, 45, 1, 1)
        ' Ends in X, so it never matches a coded digit.
        AddCar("ABC14X", "Vios", 1, Now.AddMinutes(-10), GarageLat, GarageLon, 0, 0, 0)
        ' Silent for 30 hours, which the dead-signal limits are measured against.
        AddCar("ABC150", "Vios", 1, Now.AddHours(-30), GarageLat, GarageLon, 0, 0, 0)
        ' Other owner and other model, so user 1's counts leave it out.
        AddCar("XYZ98" & digit, "Innova", 2, Now.AddMinutes(-15), GarageLat, GarageLon, 0, 0, 0)
        ' The first landmark is 0.0013 degrees, about 145 m, north of the garage; the second is
        ' several kilometres away.
        Exec(ServerDB, "INSERT INTO LandMark (LongName, Latitude, Longitude) VALUES ('Ayala Triangle', @p0, @p1), ('Rizal Park', 14.5831, 120.9794)", GarageLat + 0.0013, GarageLon)
        ' The two prefixes match the numbers of users 1 and 2; user 3's number matches none, so no
        ' network is detected for it.
        Exec(LocalDB, "DELETE FROM ScheduledSMS; DELETE FROM libPhoneNetwork; INSERT INTO libPhoneNetwork (PhoneNetwork, PhonePrefix) VALUES ('Globe', '917'), ('Smart', '928')")
    End Sub

    Public Sub AddCar(ByVal plate As String, ByVal model As String, ByVal owner As Integer, ByVal seen As Date, ByVal lat As Double, ByVal lon As Double, ByVal speed As Integer, ByVal door As Integer, ByVal engine As Integer)
        ' Street, barangay and city are fixed for every car, and the last three arguments land in
        ' the speed, door and LastKnownAcc columns.
        Exec(ServerDB, "INSERT INTO Cars (PlateNumber, Model, OwnerCode, GPSModel, SpeedLimit, UserType, LastKnownLatLonDate, LastKnownLatitude, LastKnownLongitude, " &
             "LastKnownID, LastKnownStreet, LastKnownBarangay, LastKnownCity, LastKnownSpeed, LastKnownDoor, LastKnownAcc, Switch, GarageLatitude, GarageLongitude) " &
             "VALUES (@p0, @p1, @p2, 1, 80, 1, @p3, @p4, @p5, 7, 'Ayala Ave', 'San Lorenzo', 'Makati', @p6, @p7, @p8, 1, @p9, @p10)",
             plate, model, owner, seen, lat, lon, speed, door, engine, GarageLat, GarageLon)
    End Sub

    ''' <summary>Adds a reminder row to the local database and gives its ID.</summary>
    Public Function AddReminder(ByVal userId As Integer, ByVal phone As String, ByVal type As String, ByVal text As String, ByVal nextRun As Date,
                                Optional ByVal minutes As Integer = 0, Optional ByVal coveredHours As String = "", Optional ByVal switchOn As Boolean = True,
                                Optional ByVal sendMinute As Integer = 5) As Integer
        ' Command gets the text only for COMMAND reminders and a single space otherwise; the
        ' sender modem is always MODEM1.
        Exec(LocalDB, "INSERT INTO ScheduledSMS (GPSUser_ID, PhoneNumber, MessageToSend, NextRunTime, Increment_in_Minutes, SenderModem, SMSType, Command, Switch, CoveredHours, SendMinute) " &
             "VALUES (@p0, @p1, @p2, @p3, @p4, 'MODEM1', @p5, @p6, @p7, @p8, @p9)",
             userId, phone, text, nextRun, minutes, type, If(type = "COMMAND", text, " "), switchOn, coveredHours, sendMinute)
        ' The highest ID is the row just inserted, as long as nothing else writes to the table in
        ' between.
        Return CInt(Scalar(LocalDB, "SELECT MAX(ID) FROM ScheduledSMS"))
    End Function
End Module
