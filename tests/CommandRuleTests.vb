Imports ScheduledSMS

''' <summary>The rules the command replies rest on: the counts' filters, dead signals, the Where text.</summary>
Public Class CommandRuleTests
    ''' <summary>
    ''' xUnit builds a fresh instance of this class for every Fact, so each test here starts from
    ''' the fleet Reset seeds, including its five cars.
    ''' </summary>
    Public Sub New()
        Fleet.Reset()
    End Sub

    <Fact>
    Public Sub CountsKeepToModelOwnerTodayGarageRadiusAndCodedPlates()
        ' On a weekend CodedDigit is empty, so plates take 1 and still end in a digit.
        Dim digit As String = If(CodedDigit() = "", "1", CodedDigit())
        AddCar("ABC21" & digit, "Innova", 1, Now.AddMinutes(-5), GarageLat, GarageLon, 0, 0, 0)
        AddCar("MET22" & digit, "Vios", 2, Now.AddMinutes(-5), GarageLat, GarageLon, 0, 0, 0)
        ' 0.008 degrees of latitude is about 890 m, so this car counts as inside the garage; the
        ' 0.012 degrees on the next line is about 1,335 m, so that car does not.
        AddCar("ABC23" & digit, "Vios", 1, Now.AddMinutes(-5), GarageLat + 0.008, GarageLon, 0, 0, 0)
        AddCar("ABC24" & digit, "Vios", 1, Now.AddMinutes(-5), GarageLat + 0.012, GarageLon, 0, 0, 0)
        ' Today minus five minutes is late yesterday, so this car drops out of the seen-today
        ' total.
        AddCar("ABC25" & digit, "Vios", 1, Today.AddMinutes(-5), GarageLat, GarageLon, 0, 0, 0)
        ' User 1's cars of this model seen today are the three seeded ones that are not silent
        ' plus the two added at 890 m and 1,335 m, which makes 5. The two near the garage and the
        ' one at 890 m are inside, which makes 3. The other-model car, the other-owner car and the
        ' cars seen before today stay out.
        Assert.EndsWith("Fleet Count is 3 of 5", CStr(frmScheduledSMS.FleetCount("ABCTaxi", "Vios", "MESSAGE")))
        If CodedDigit() = "" Then
            Assert.Equal("", frmScheduledSMS.CodingCount("ABCTaxi", "Vios", "MESSAGE"))
        Else
            ' Only plates ending in the coded digit count, which leaves out the seeded plate
            ' ending in X: four seen today, and two of them are inside.
            Assert.EndsWith("inside Garage is 2 of 4", CStr(frmScheduledSMS.CodingCount("ABCTaxi", "Vios", "MESSAGE")))
        End If
    End Sub

    <Fact>
    Public Sub DeadSignalCountsCarsSilentLongerThanTheHoursAndCutsAt255()
        ' The seeded car silent 30 hours (1 day 6 hours) is past a 29-hour limit but not a 30-hour
        ' one, so the second call gives an empty reply.
        Assert.Equal("1 DeadSignal: ABC150 - 1days6hours, ", frmScheduledSMS.DeadSignal("ABCTaxi", "Vios", 29, "MESSAGE"))
        Assert.Equal("", frmScheduledSMS.DeadSignal("ABCTaxi", "Vios", 30, "MESSAGE"))
        For i As Integer = 1 To 20
            AddCar("DEAD" & i.ToString("00"), "Vios", 1, Now.AddHours(-50), GarageLat, GarageLon, 0, 0, 0)
        Next
        ' With twenty more cars silent 50 hours, 21 cars pass a 24-hour limit and the listing is
        ' cut to 255 characters.
        Dim message As String = CStr(frmScheduledSMS.DeadSignal("ABCTaxi", "Vios", 24, "MESSAGE"))
        Assert.Equal(255, message.Length)
        Assert.StartsWith("21 DeadSignal: ", message)
        ' The SQL mode gives the query text instead of the reply.
        Assert.StartsWith("SELECT LASTKNOWNLATLONDATE", CStr(frmScheduledSMS.DeadSignal("ABCTaxi", "Vios", 24, "SQL")).Trim)
    End Sub

    <Fact>
    Public Sub WhereNamesANearLandmarkOnlyWithin1000MetresAndSaysTheSensors()
        Dim form As New frmScheduledSMS
        Dim moving As String = CStr(Scalar(ServerDB, "SELECT PlateNumber FROM Cars WHERE PlateNumber LIKE 'ABC13%'"))
        Dim seen As Date = CDate(Scalar(ServerDB, "SELECT LastKnownLatLonDate FROM Cars WHERE PlateNumber = @p0", moving))
        ' The moving car is several kilometres from either landmark, outside 1000 m, so no
        ' landmark is named; its open door adds a line, and its running engine adds no text.
        Assert.Equal(moving & " in Ayala Ave,San Lorenzo,Makati @45kph -- As of " & seen.ToString("MMM d, yyyy h:mmtt") & " " & Environment.NewLine & " door is open " & Environment.NewLine & "  ",
                     CallPrivate(form, "Where", moving))
        ' The parked car is 0.0013 degrees, about 145 m, from the first landmark, so the reply
        ' names it, and engine 0 gives Engine is OFF.
        Assert.EndsWith("-mtr near Ayala Triangle @0kph -- As of " & CDate(Scalar(ServerDB, "SELECT LastKnownLatLonDate FROM Cars WHERE PlateNumber = 'ABC14X'")).ToString("MMM d, yyyy h:mmtt") & "   Engine is OFF  ", CStr(CallPrivate(form, "Where", "ABC14X")))
    End Sub
End Class
