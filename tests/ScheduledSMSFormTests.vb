Imports ScheduledSMS

''' <summary>The jobs of File > ScheduledSMS, through the real form.</summary>
Public Class ScheduledSMSFormTests
    Public Sub New()
        Fleet.Reset()
    End Sub

    Private Function OpenReminders() As frmScheduledSMS
        Dim form As frmScheduledSMS = OpenForm(Of frmScheduledSMS)("frmScheduledSMS")
        form.Timer1.Stop()
        Return form
    End Function

    <Fact>
    Public Sub LoadCopiesCarsAndUsersAndListsReminders()
        Exec(LocalDB, "DELETE FROM Cars; DELETE FROM GPSUser")
        Dim id As Integer = AddReminder(1, "+639171234567", "MESSAGE", "hello", Now.AddHours(2), 30)
        Dim form As frmScheduledSMS = OpenReminders()

        Assert.Equal(5, CInt(Scalar(LocalDB, "SELECT COUNT(*) FROM Cars")))
        Assert.Equal("ABC Taxi", Scalar(LocalDB, "SELECT UserName FROM GPSUser WHERE id = 1"))
        Assert.Equal(0, CInt(Scalar(LocalDB, "SELECT PhoneNetworkCappingInterval FROM GPSUser WHERE id = 3")))
        Assert.Equal(New Date(1900, 1, 1), CDate(Scalar(LocalDB, "SELECT ValidTo FROM GPSUser WHERE id = 3")))
        Assert.Equal(1, form.dgReminders.Rows.Count)
        Assert.Equal(id.ToString, form.txtID.Text)
        Assert.Equal(Now.ToString("dd-MMM"), form.Label27.Text)
    End Sub
End Class
