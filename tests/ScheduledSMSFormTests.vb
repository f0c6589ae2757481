Imports ScheduledSMS

''' <summary>The jobs of File > ScheduledSMS, through the real form against the stand-in.</summary>
Public Class ScheduledSMSFormTests
    ''' <summary>
    ''' Reset reseeds both databases before every test, and the remote-access global starts cleared.
    ''' </summary>
    Public Sub New()
        Fleet.Reset()
        mdiForm.GlobalVariables.LOGRemoteAccess = False
    End Sub

    Private Function OpenReminders() As frmScheduledSMS
        Dim form As frmScheduledSMS = OpenForm(Of frmScheduledSMS)("frmScheduledSMS")
        ' The timer is stopped so send passes run only when a test raises Timer1_Tick.
        form.Timer1.Stop()
        Return form
    End Function

    Private Sub SelectReminder(ByVal form As frmScheduledSMS, ByVal id As Integer)
        ' First throws if no row carries that ID.
        Dim row As DataGridViewRow = form.dgReminders.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("ID").Value) = id)
        form.dgReminders.CurrentCell = row.Cells("ID")
        ' Setting CurrentCell does not run the Click handler, so it is raised by hand to load the
        ' edit fields.
        Raise(form, "dgReminders_Click")
    End Sub

    Private Function Messages() As DataTable
        ' Ordered by ID, so Rows(0) is the first message queued.
        Return Rows(ServerDB, "SELECT PhoneNumber, Body, ReceivedBy, Phone_Network, status, sysCreator, DirectionID FROM Messages ORDER BY ID")
    End Function

    ''' <summary>Runs one send pass on the given due reminders and gives the form.</summary>
    Private Function SendPass() As frmScheduledSMS
        Dim form As frmScheduledSMS = OpenReminders()
        ' One tick is one pass over whatever reminders in the local table are due.
        Raise(form, "Timer1_Tick")
        Return form
    End Function

    Private Function GridValue(ByVal form As frmScheduledSMS, ByVal id As Integer, ByVal column As String) As Object
        ' Reads the grid, not the database, so it shows what the form reloaded after the action.
        Return form.dgReminders.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("ID").Value) = id).Cells(column).Value
    End Function

    <Fact>
    Public Sub LoadCopiesCarsAndUsersAndListsReminders()
        ' The local Cars table is dropped and the local users emptied, so opening the form must
        ' rebuild and refill both from the server.
        Exec(LocalDB, "IF OBJECT_ID('dbo.Cars', 'U') IS NOT NULL DROP TABLE dbo.Cars; DELETE FROM GPSUser")
        ' Nulls in these server columns must survive the copy.
        Exec(ServerDB, "UPDATE Cars SET OwnerCode = NULL, GPSModel = NULL, SpeedLimit = NULL, UserType = NULL WHERE PlateNumber = 'ABC14X'")
        Dim id As Integer = AddReminder(1, "+639171234567", "MESSAGE", "hello", Now.AddHours(2), 30)
        Dim form As frmScheduledSMS = OpenReminders()

        ' All five seeded cars come across.
        Assert.Equal(5, CInt(Scalar(LocalDB, "SELECT COUNT(*) FROM Cars")))
        ' The local row keeps the server's ID.
        Assert.Equal(Scalar(ServerDB, "SELECT MIN(ID) FROM Cars WHERE PlateNumber = 'ABC150'"), Scalar(LocalDB, "SELECT ID FROM Cars WHERE PlateNumber = 'ABC150'"))
        Assert.Equal("ABCTaxi", Scalar(LocalDB, "SELECT UserName FROM GPSUser WHERE id = 1"))
        Dim nulls As DataRow = Rows(LocalDB, "SELECT Phone_Network, PhoneNetworkCappingInterval, ValidTo FROM GPSUser WHERE id = 3").Rows(0)
        ' User 3's missing network, capping interval and end date stay DBNull rather than becoming
        ' defaults.
        Assert.True(nulls.ItemArray.All(Function(v) IsDBNull(v)))
        Assert.IsType(Of DBNull)(Scalar(LocalDB, "SELECT ValidTo FROM Cars WHERE PlateNumber = 'ABC14X'"))
        Assert.Equal(1, form.dgReminders.Rows.Count)
        ' The only listed reminder is loaded into the edit fields without any click.
        Assert.Equal(id.ToString, form.txtID.Text)
        Assert.Equal("hello", form.txtMessageCommandToSend.Text)
        Assert.Equal(Now.ToString("dd-MMM"), form.Label27.Text)
    End Sub

    <Fact>
    Public Sub PeriodFiltersAndRefreshListTheRemindersInRange()
        ' Due in 2 hours, 3 days, 20 days and 200 days, and one due yesterday.
        For Each due In {Now.AddHours(2), Now.AddDays(3), Now.AddDays(20), Now.AddDays(200), Now.AddDays(-1)}
            AddReminder(1, "+639171234567", "MESSAGE", "due", due, 10)
        Next
        Dim form As frmScheduledSMS = OpenReminders()
        Dim expected As New Dictionary(Of RadioButton, Integer) From {
            {form.rdoToday, 1}, {form.rdoWeek, 2}, {form.rdoMonth, 3}, {form.rdoYear, 4}, {form.rdoAll, 5}}
        For Each pair In expected
            ' The filters widen step by step and look ahead only: today gives 1, week 2, month 3
            ' and year 4, and only All includes the reminder due yesterday.
            pair.Key.Checked = True
            Raise(form, "rdoPeriod_Click")
            Assert.Equal(pair.Value, form.dgReminders.Rows.Count)
        Next
        AddReminder(1, "+639171234567", "MESSAGE", "later", Now.AddHours(1), 10)
        ' All is still the chosen filter, so the refresh lists all six.
        Raise(form, "btnRefresh_Click")
        Assert.Equal(6, form.dgReminders.Rows.Count)
    End Sub

    <Fact>
    Public Sub SelectingAReminderFillsTheEditFieldsAndHourBoxes()
        AddReminder(1, "+639171234567", "MESSAGE", "first", Now.AddHours(1), 10)
        ' User 2, a command, hours 8, 13 and 17, switched off, send minute 20.
        Dim id As Integer = AddReminder(2, "+639281234567", "COMMAND", "FLEETCOUNT MetroCabs Innova", Now.AddHours(3), 0, ",8,13,17,", False, 20)
        Dim form As frmScheduledSMS = OpenReminders()
        SelectReminder(form, id)

        Assert.Equal(id.ToString, form.txtID.Text)
        Assert.Equal("+639281234567", form.txtPhoneNumberToSend.Text)
        Assert.Equal("MODEM1", form.txtModemToSend.Text)
        ' The network code is user 2's Phone_Network value.
        Assert.Equal("2", form.txtPhone_Network.Text)
        Assert.Equal("FLEETCOUNT MetroCabs Innova", form.txtMessageCommandToSend.Text)
        Assert.True(form.rdoTypeCommand_Edit.Checked)
        Assert.False(form.chkActivate.Checked)
        Assert.Equal(20D, form.nudSendMinute.Value)
        ' The hour boxes are chk1 to chk24, found by name anywhere on the form.
        Dim ticked = Enumerable.Range(1, 24).Where(Function(h) CType(form.Controls.Find("chk" & h.ToString, True)(0), CheckBox).Checked).ToArray
        Assert.Equal(New Integer() {8, 13, 17}, ticked)
        Assert.Equal(",8,13,17,", form.txtCoveredHours.Text)

        form.nudMinutesToSend.Value = 15
        form.chk9.Checked = True
        ' Rebuilding the covered hours keeps them ascending with commas at both ends, and clears
        ' the minute increment, so an hourly reminder carries no increment.
        Raise(form, "CoveredHours_Click")
        Assert.Equal(",8,9,13,17,", form.txtCoveredHours.Text)
        Assert.Equal(0D, form.nudMinutesToSend.Value)
    End Sub

    <Fact>
    Public Sub SaveWritesTheEditedReminderAndRefusesAnEmptyMessage()
        ' Starts as a switched-off MESSAGE covering hour 8.
        Dim id As Integer = AddReminder(1, "+639171234567", "MESSAGE", "old text", Now.AddHours(1), 0, ",8,", False, 5)
        Dim form As frmScheduledSMS = OpenReminders()
        SelectReminder(form, id)
        form.txtPhoneNumberToSend.Text = "+639170000000"
        form.txtModemToSend.Text = "MODEM2"
        form.txtMessageCommandToSend.Text = "new text"
        form.chk10.Checked = True
        Raise(form, "CoveredHours_Click")
        form.chkActivate.Checked = True
        form.nudSendMinute.Value = 45
        Raise(form, "btnSaveReminder_Click")

        Dim row As DataRow = Rows(LocalDB, "SELECT * FROM ScheduledSMS WHERE ID = @p0", id).Rows(0)
        Assert.Equal("+639170000000", row("PhoneNumber"))
        Assert.Equal("MODEM2", row("SenderModem"))
        Assert.Equal("new text", row("MessageToSend"))
        ' Save writes the edited text into Command as well as MessageToSend, even for a MESSAGE
        ' reminder.
        Assert.Equal("new text", row("Command"))
        ' Ticking 10 before the click gives ,8,10,.
        Assert.Equal(",8,10,", row("CoveredHours"))
        Assert.Equal(True, row("Switch"))
        Assert.Equal(45, row("SendMinute"))

        form.txtMessageCommandToSend.Text = ""
        Using answer As New ModalAnswer
            ' An empty message brings up a message box, and the stored row keeps its old text.
            Raise(form, "btnSaveReminder_Click")
            Assert.Contains("Message is empty", answer.Texts)
        End Using
        Assert.Equal("new text", Scalar(LocalDB, "SELECT MessageToSend FROM ScheduledSMS WHERE ID = @p0", id))
    End Sub

    <Fact>
    Public Sub AddNewListsUsersWithTheirNetworkAndAddsAReminder()
        Dim form As frmScheduledSMS = OpenReminders()
        form.TabControl1.SelectedIndex = 1
        ' Opening the second tab lists the users with the network detected from their phone
        ' prefix.
        Raise(form, "TabControl1_Click")
        Dim detected = form.dgUser.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells("UserName").Value), Function(r) r.Cells("Detected").Value)
        Assert.Equal("Globe", detected("ABCTaxi"))
        Assert.Equal("Smart", detected("MetroCabs"))
        ' User 3's prefix is not in the table, so Detected is DBNull.
        Assert.IsType(Of DBNull)(detected("JuanDelaCruz"))

        ' The filter matches without regard to case and takes effect on the text change itself,
        ' with no raised handler.
        form.txtUserFilter.Text = "metro"
        Assert.Equal(1, form.dgUser.Rows.Count)
        form.dgUser.CurrentCell = form.dgUser.Rows(0).Cells(0)
        ' Clicking the user copies its phone, name and ID into the add fields.
        Raise(form, "dgUser_Click")
        Assert.Equal("+639281234567", form.txtPhoneNumberToAdd.Text)
        Assert.Equal("MetroCabs", form.txtUserToAdd.Text)
        Assert.Equal("2", form.txtUserIDToAdd.Text)

        form.txtMessage.Text = "FLEETCOUNT MetroCabs Innova"
        form.rdoTypeCommand.Checked = True
        form.nudMinutes.Value = 90
        form.txtSenderModem.Text = "MODEM1"
        ' A 90-minute increment puts the first run 90 minutes from now, and new reminders start
        ' switched on.
        Raise(form, "btnAdd_Click")
        Dim row As DataRow = Rows(LocalDB, "SELECT * FROM ScheduledSMS").Rows(0)
        Assert.Equal(2, row("GPSUser_ID"))
        Assert.Equal(90, row("Increment_in_Minutes"))
        Assert.Equal("COMMAND", row("SMSType"))
        Assert.Equal("FLEETCOUNT MetroCabs Innova", row("Command"))
        Assert.Equal(True, row("Switch"))
        Assert.InRange(CDate(row("NextRunTime")), Now.AddMinutes(89), Now.AddMinutes(91))
        Assert.True(form.lblReminderAdded.Visible)
    End Sub

    <Fact>
    Public Sub AddNewOneOffTakesThePickedDateAndNeedsPhoneMessageAndUser()
        Dim form As frmScheduledSMS = OpenReminders()
        form.txtPhoneNumberToAdd.Text = "+639171234567"
        form.txtUserIDToAdd.Text = "1"
        form.rdoTypeMessage.Checked = True
        ' Minutes 0 makes this a one-off whose run time comes from the date dialog.
        form.nudMinutes.Value = 0
        ' The function sets a day and a time on the picker and returns OK; the field then shows
        ' them as yyyy-MM-dd hh:mmtt.
        Using answer As New ModalAnswer(Function(f)
                                            Dim picker As frmDateDialog = CType(f, frmDateDialog)
                                            picker.MonthCalendar1.SetDate(New Date(2027, 1, 5))
                                            picker.DateTimePicker1.Value = New Date(2027, 1, 5, 14, 30, 0)
                                            Return DialogResult.OK
                                        End Function)
            Raise(form, "txtDateNextRuntime_Click")
        End Using
        Assert.Equal("2027-01-05 02:30PM", form.txtDateNextRuntime.Text)

        form.txtMessage.Text = ""
        ' An empty message, then a non-numeric user ID, then an empty phone: each click is
        ' refused, and the count below shows that no row was written.
        Raise(form, "btnAdd_Click")
        form.txtMessage.Text = "happy new year"
        form.txtUserIDToAdd.Text = "x"
        Raise(form, "btnAdd_Click")
        form.txtUserIDToAdd.Text = "1"
        form.txtPhoneNumberToAdd.Text = ""
        Raise(form, "btnAdd_Click")
        Assert.Equal(0, CInt(Scalar(LocalDB, "SELECT COUNT(*) FROM ScheduledSMS")))

        form.txtPhoneNumberToAdd.Text = "+639171234567"
        Raise(form, "btnAdd_Click")
        Dim row As DataRow = Rows(LocalDB, "SELECT * FROM ScheduledSMS").Rows(0)
        ' The stored run time is exactly the picked day and time, and a MESSAGE keeps a single
        ' space as Command.
        Assert.Equal(New Date(2027, 1, 5, 14, 30, 0), row("NextRunTime"))
        Assert.Equal(" ", row("Command"))
        Assert.Equal("MESSAGE", row("SMSType"))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedReminder()
        Dim keep As Integer = AddReminder(1, "+639171234567", "MESSAGE", "keep", Now.AddHours(1), 10)
        Dim gone As Integer = AddReminder(1, "+639171234567", "MESSAGE", "gone", Now.AddHours(2), 10)
        Dim form As frmScheduledSMS = OpenReminders()
        SelectReminder(form, gone)
        ' Only the selected reminder is deleted, and the grid reloads to the one left.
        Raise(form, "btnDelete_Click")
        Assert.Equal(keep, CInt(Scalar(LocalDB, "SELECT ID FROM ScheduledSMS")))
        Assert.Equal(1, form.dgReminders.Rows.Count)
        ' With the table emptied behind the form, refresh shows no rows, and delete with nothing
        ' selected leaves the grid empty without failing.
        Exec(LocalDB, "DELETE FROM ScheduledSMS")
        Raise(form, "btnRefresh_Click")
        Raise(form, "btnDelete_Click")
        Assert.Equal(0, form.dgReminders.Rows.Count)
    End Sub

    <Fact>
    Public Sub SendPassQueuesADueMessageAndMovesItsNextRun()
        ' Due a minute ago with a 30-minute increment.
        Dim id As Integer = AddReminder(1, "+639171234567", "MESSAGE", "pay day", Now.AddMinutes(-1), 30)
        Dim form As frmScheduledSMS = SendPass()
        Dim message As DataRow = Messages().Rows(0)
        Assert.Equal("+639171234567", message("PhoneNumber"))
        Assert.Equal("pay day", message("Body"))
        Assert.Equal("MODEM1", message("ReceivedBy"))
        ' Phone_Network is user 1's network code, and status starts null.
        Assert.Equal(1, message("Phone_Network"))
        Assert.IsType(Of DBNull)(message("status"))
        Assert.Equal(1051, message("sysCreator"))
        Assert.Equal(2, message("DirectionID"))
        ' The next run lands about 30 minutes from now.
        Assert.InRange(CDate(GridValue(form, id, "NextRunTime")), Now.AddMinutes(29), Now.AddMinutes(31))
        ' The text log names the reminder ID and its user, and the grid log holds the body.
        Assert.Contains(id.ToString & " ABCTaxi", form.txtLogs.Text)
        Assert.Equal("pay day", form.dgLogs.Rows(0).Cells("Message").Value)
    End Sub

    <Fact>
    Public Sub SendPassMovesHourlyRemindersToTheirNextCoveredHour()
        ' Hour 0 is not one of hours 1 to 24 (see the noHour case), so the current hour is clamped
        ' to at least 1.
        Dim hour As Integer = Math.Max(Now.Hour, 1)
        ' Due now, covering only the next hour, sent at minute 5.
        Dim laterToday As Integer = AddReminder(1, "+639171234567", "MESSAGE", "later", Now.AddMinutes(-1), 0, "," & (Now.Hour + 1).ToString & ",", True, 5)
        Dim tomorrow As Integer = AddReminder(1, "+639171234567", "MESSAGE", "tomorrow", Now.AddMinutes(-1), 0, ",24," & hour.ToString & ",", True, 7)
        ' 0 lies outside 1 to 24; the pass still sends it once and sets its next run two days
        ' ahead at 1:05.
        Dim noHour As Integer = AddReminder(1, "+639171234567", "MESSAGE", "no hour", Now.AddMinutes(-1), 0, ",0,", True, 5)
        Dim form As frmScheduledSMS = SendPass()
        ' At 23:xx the next hour is 24, which is midnight.
        Assert.Equal(Today.AddHours(Now.Hour + 1).AddMinutes(5), CDate(GridValue(form, laterToday, "NextRunTime")))
        Assert.Equal(Today.AddDays(2).AddHours(1).AddMinutes(5), CDate(GridValue(form, noHour, "NextRunTime")))
        ' A second tick must not resend, so the three messages stay one per reminder from the
        ' first pass.
        Raise(form, "Timer1_Tick")
        ' The next-day check runs only between 1:00 and 22:59, where the clamped hour equals the
        ' current hour.
        If Now.Hour >= 1 AndAlso Now.Hour < 23 Then
            Assert.Equal(Today.AddDays(1).AddHours(hour).AddMinutes(7), CDate(GridValue(form, tomorrow, "NextRunTime")))
        End If
        Assert.Equal(3, Messages().Rows.Count)
    End Sub

    <Fact>
    Public Sub SendPassSwitchesOffAnHourlyReminderWithoutCoveredHours()
        ' No covered hours and a zero increment leave no next run to work out.
        Dim id As Integer = AddReminder(1, "+639171234567", "MESSAGE", "never", Now.AddMinutes(-1), 0, "", True)
        Dim form As frmScheduledSMS = SendPass()
        Assert.Equal(0, Messages().Rows.Count)
        ' Instead of sending, the pass switches the reminder off and logs the reason.
        Assert.Equal(False, GridValue(form, id, "Switch"))
        Assert.Contains("CoveredHours null", form.txtLogs.Text)
        Assert.Equal("CoveredHours null ", form.dgLogs.Rows(0).Cells("Message").Value)
    End Sub

    <Fact>
    Public Sub SendPassAnswersTheWhereCommand()
        Dim plate As String = CStr(Scalar(ServerDB, "SELECT PlateNumber FROM Cars WHERE PlateNumber LIKE 'ABC12%'"))
        ' An unknown plate queues nothing and is logged as not sent, so Rows(0) below is the known
        ' plate's reply.
        AddReminder(1, "+639171234567", "COMMAND", "W NOCAR1", Now.AddMinutes(-1), 30)
        AddReminder(1, "+639171234567", "COMMAND", "W " & plate, Now.AddMinutes(-1), 30)
        Dim form As frmScheduledSMS = SendPass()
        Assert.Contains(form.dgLogs.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("Message").Value) = "W not send ")
        Dim seen As Date = CDate(Scalar(ServerDB, "SELECT LastKnownLatLonDate FROM Cars WHERE PlateNumber = @p0", plate))
        Dim body As String = CStr(Messages().Rows(0)("Body"))
        ' The car 0.0009 degrees from the landmark gives 100 m, and with door 0 and engine 0 the
        ' only sensor text is Engine is OFF.
        Assert.StartsWith(plate & " in Ayala Ave,San Lorenzo,Makati, 100-mtr near Ayala Triangle @0kph -- As of " & seen.ToString("MMM d, yyyy h:mmtt"), body)
        Assert.Contains("Engine is OFF", body)
        ' No CARID text is left in the reply.
        Assert.DoesNotContain("CARID", body)
    End Sub

    <Fact>
    Public Sub SendPassAnswersTheCountCommands()
        AddReminder(1, "+639171234567", "COMMAND", "FLEETCOUNT ABCTaxi Vios", Now.AddMinutes(-1), 30)
        AddReminder(1, "+639171234567", "COMMAND", "CODINGCOUNT ABCTaxi Vios", Now.AddMinutes(-1), 30)
        AddReminder(1, "+639171234567", "COMMAND", "DEADSIGNAL ABCTaxi Vios 24", Now.AddMinutes(-1), 30)
        SendPass()
        Dim bodies = Messages().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Body"))).ToList
        ' Of user 1's three cars seen today, two are near the garage; the car silent 30 hours
        ' counts in neither number.
        Assert.Contains("at " & Now.ToString("htt ") & Now.DayOfWeek.ToString & " inside Garage Fleet Count is 2 of 3", bodies)
        ' A 24-hour limit catches only the car silent 30 hours.
        Assert.Contains("1 DeadSignal: ABC150 - 1days6hours, ", bodies)
        If CodedDigit() = "" Then
            ' On weekends the coding command queues nothing, which leaves two bodies.
            Assert.Equal(2, bodies.Count)
        Else
            ' Of the two coded plates seen today, one is inside the garage.
            Assert.Contains("Coding Count " & Now.ToString("htt ") & Now.DayOfWeek.ToString & " inside Garage is 1 of 2", bodies)
        End If
    End Sub

    <Fact>
    Public Sub SendPassLogsWhatItDoesNotSend()
        ' No network is set for this phone, so the command is logged with its next run time
        ' instead of being queued.
        AddReminder(99, "+639991234567", "COMMAND", "FLEETCOUNT ABCTaxi Vios", Now.AddMinutes(-1), 30)
        ' Switched off, so it is logged as Deactivated.
        Dim off As Integer = AddReminder(1, "+639171234567", "MESSAGE", "off", Now.AddMinutes(-1), 30, "", False)
        ' No car is silent past 40 hours, so the empty reply is logged as not sent.
        AddReminder(1, "+639171234567", "COMMAND", "DEADSIGNAL ABCTaxi Vios 40", Now.AddMinutes(-1), 30)
        Dim form As frmScheduledSMS = SendPass()
        Assert.Equal(0, Messages().Rows.Count)
        Assert.Contains(off.ToString & " ABCTaxi Deactivated", form.txtLogs.Text)
        Dim logged = form.dgLogs.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Message").Value)).ToList
        Assert.Contains(logged, Function(m) m.StartsWith("FLEETCOUNT ABCTaxi Vios- Message not send - Phone Network not set for +639991234567NextRuntime:"))
        Assert.Contains("DEADSIGNAL not send ", logged)
    End Sub

    <Fact>
    Public Sub SendLogsAreNewestFirstAndTrimmed()
        For i As Integer = 1 To 3
            AddReminder(1, "+639171234567", "MESSAGE", "note " & i.ToString, Now.AddMinutes(-1), 30)
        Next
        Dim form As frmScheduledSMS = OpenReminders()
        form.TabControl1.SelectedIndex = 2
        ' Three sends against a cap of two grid rows.
        form.nudMaxGridRows.Value = 2
        ' Twenty old lines are seeded in the text log, and the pass leaves none of them.
        form.txtLogs.Text = String.Join(Environment.NewLine, Enumerable.Repeat("old", 20))
        Raise(form, "Timer1_Tick")
        Assert.Equal(2, form.dgLogs.Rows.Count)
        Dim sorts = form.dgLogs.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Sort").Value)).ToList
        ' The Sort keys run newest first.
        Assert.Equal(sorts.OrderByDescending(Function(s) s).ToList, sorts)
        Assert.DoesNotContain("old", form.txtLogs.Text)
    End Sub

    <Fact>
    Public Sub SendNowMakesTheSelectedReminderDue()
        Dim id As Integer = AddReminder(1, "+639171234567", "MESSAGE", "now please", Now.AddDays(3), 30)
        Dim form As frmScheduledSMS = OpenReminders()
        SelectReminder(form, id)
        ' Send now moves the run time to the present, so the next tick sends it.
        Raise(form, "btnSendSMSNow_Click")
        Assert.InRange(CDate(GridValue(form, id, "NextRunTime")), Now.AddMinutes(-1), Now)
        Raise(form, "Timer1_Tick")
        Assert.Equal("now please", Messages().Rows(0)("Body"))
    End Sub

    <Fact>
    Public Sub ShowSqlAndShowResultAnswerTheCommandInTheEditBox()
        AddReminder(1, "+639171234567", "COMMAND", "FLEETCOUNT ABCTaxi Vios", Now.AddHours(1), 30)
        Dim form As frmScheduledSMS = OpenReminders()
        Raise(form, "btnShowSQL_Click")
        ' The shown SQL has the user name written into the query text.
        Assert.Contains("SELECT  count(*) FROM Cars TMP", form.txtTest.Text)
        Assert.Contains("AND B.UserName = 'ABCTaxi'", form.txtTest.Text)
        Raise(form, "btnShowResult_Click")
        Assert.EndsWith("inside Garage Fleet Count is 2 of 3", form.txtTest.Text)
        ' Show result reads the edit box rather than the saved command, so editing the box changes
        ' the answer.
        form.txtMessageCommandToSend.Text = "DEADSIGNAL ABCTaxi Vios 24"
        Raise(form, "btnShowResult_Click")
        Assert.Equal("1 DeadSignal: ABC150 - 1days6hours, ", form.txtTest.Text)
    End Sub

    <Fact>
    Public Sub DbTabShowsConnectionsAndCopiesTablesOnRequest()
        Dim form As frmScheduledSMS = OpenReminders()
        form.TabControl1.SelectedIndex = 3
        ' Opening the fourth tab fills both connection-string boxes.
        Raise(form, "TabControl1_Click")
        Assert.Equal(LocalDB, form.txtLocalDB.Text)
        Assert.Equal(ServerDB, form.txtServerDB.Text)

        Exec(ServerDB, "DELETE FROM Cars WHERE PlateNumber = 'ABC150'")
        ' The copy replaces the local cars, so the car deleted on the server is gone locally too,
        ' leaving four rows.
        Raise(form, "btnCopyCarsFromServerToLocal_Click")
        Assert.Equal(4, CInt(Scalar(LocalDB, "SELECT COUNT(*) FROM Cars")))
        ' The copy time is stored in settings and shown on the tab.
        Assert.InRange(Settings.dteCarsDate, Now.AddMinutes(-1), Now)
        Assert.Equal(Settings.dteCarsDate.ToString, form.txtCarsDate.Text)

        Exec(ServerDB, "DELETE FROM GPSUser WHERE id = 3")
        ' The user copy also replaces the local rows, leaving two.
        Raise(form, "btnCopyGPSUserfromServerToLocalDB_Click")
        Assert.Equal(2, CInt(Scalar(LocalDB, "SELECT COUNT(*) FROM GPSUser")))
        Assert.Equal(Settings.dteGPSUserDate.ToString, form.txtGPSUserDate.Text)

        Exec(ServerDB, "UPDATE GPSUser SET ValidTo = '2027-03-04 05:06:07'")
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' German culture writes dates day first and decimals with a comma; both copies must still
        ' match the server date to the second, keep the latitude exact and keep ValidTo's month
        ' and day in order.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Raise(form, "btnCopyCarsFromServerToLocal_Click")
            Raise(form, "btnCopyGPSUserfromServerToLocalDB_Click")
        Finally
            ' The culture is restored even if a copy throws.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Dim server As DataRow = Rows(ServerDB, "SELECT LastKnownLatLonDate, LastKnownLatitude FROM Cars WHERE PlateNumber = 'ABC14X'").Rows(0)
        Dim local As DataRow = Rows(LocalDB, "SELECT LastKnownLatLonDate, LastKnownLatitude FROM Cars WHERE PlateNumber = 'ABC14X'").Rows(0)
        Assert.Equal(CDate(server(0)).ToString("s"), CDate(local(0)).ToString("s"))
        Assert.Equal(server(1), local(1))
        Assert.Equal(New Date(2027, 3, 4, 5, 6, 7), Scalar(LocalDB, "SELECT ValidTo FROM GPSUser WHERE id = 1"))
    End Sub

    <Fact>
    Public Sub RemoteAccessCopiesFromTheServerViews()
        Dim form As frmScheduledSMS = OpenReminders()
        Exec(ServerDB, "DROP VIEW vw_LiveCars")
        ' The view is redefined to hold only one model, so the result shows which source the copy
        ' read.
        Exec(ServerDB, "CREATE VIEW vw_LiveCars AS SELECT * FROM Cars WHERE Model = 'Innova'")
        Try
            form.chkRemoteAccess.Checked = True
            Raise(form, "btnCopyCarsFromServerToLocal_Click")
            ' With remote access on, the copy reads the view, and the single car of that model is
            ' all that arrives.
            Assert.Equal("Innova", Scalar(LocalDB, "SELECT Model FROM Cars"))
            form.chkRemoteAccess.Checked = False
            Raise(form, "btnCopyCarsFromServerToLocal_Click")
            ' With it off, the plain table gives all five.
            Assert.Equal(5, CInt(Scalar(LocalDB, "SELECT COUNT(*) FROM Cars")))
        Finally
            ' The view is put back to all cars for the other tests.
            Exec(ServerDB, "DROP VIEW vw_LiveCars")
            Exec(ServerDB, "CREATE VIEW vw_LiveCars AS SELECT * FROM Cars")
        End Try
    End Sub
End Class
