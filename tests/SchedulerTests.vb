Imports ScheduledSMS

''' <summary>The trigger dialog from a reminder, and Schedule/Alert > Scheduler.</summary>
Public Class SchedulerTests
    ''' <summary>
    ''' Wednesday, 6 January 2027. Every dialog gets this start date, so each saved Details text
    ''' ends in 2027/01/06 and the weekday searches below count from a Wednesday.
    ''' </summary>
    Private ReadOnly start As New Date(2027, 1, 6)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. The main window
    ''' is made once and reused, and the three schedule tables are emptied so row counts and Rows(0)
    ''' refer only to what the current test saved.
    ''' </summary>
    Public Sub New()
        Fleet.Reset()
        MainForm()
        Exec(LocalDB, "DELETE FROM Schedule; DELETE FROM ScheduleTrigger; DELETE FROM ScheduleTriggerDetails")
    End Sub

    ''' <summary>
    ''' Rows come back ordered by ID, so Rows(0) is the first trigger a test saved and Rows(1) the
    ''' second.
    ''' </summary>
    Private Function Triggers() As DataTable
        Return Rows(LocalDB, "SELECT * FROM ScheduleTrigger ORDER BY ID")
    End Function

    ''' <summary>Opens a reminder's trigger dialog with its Scheduler button and lets fill set it up.</summary>
    Private Function FromReminder(ByVal fill As Action(Of frmSchedulerNewTrigger), Optional ByVal ok As Boolean = True) As Integer
        ' The dialog takes its name from this reminder's text, which the callback below checks as
        ' Messages:pay day.
        Dim id As Integer = AddReminder(1, "+639171234567", "MESSAGE", "pay day", Now.AddHours(1), 30)
        Dim form As frmScheduledSMS = OpenForm(Of frmScheduledSMS)("frmScheduledSMS")
        ' Halts the reminder form's own timer so its ticks do not run while the dialog is open.
        form.Timer1.Stop()
        ' A ModalAnswer tick runs this callback while the Scheduler button shows the dialog
        ' modally. The callback presses OK or Cancel itself. Returning Cancel then sets the
        ' dialog's result, which closes it if the pressed button left it open.
        Using answer As New ModalAnswer(Function(f)
                                            Dim dialog As frmSchedulerNewTrigger = CType(f, frmSchedulerNewTrigger)
                                            Assert.Equal("Messages:pay day", dialog.txtName.Text)
                                            dialog.dtpStart.Value = start
                                            fill(dialog)
                                            If ok Then Raise(dialog, "btnOk_Click") Else Raise(dialog, "btnCancel_Click")
                                            Return DialogResult.Cancel
                                        End Function)
            Raise(form, "btnScheduler_Click")
        End Using
        ' Tests compare this ID with the saved trigger's Schedule_ID.
        Return id
    End Function

    <Fact>
    Public Sub OneTimeTriggerReplacesTheReminderScheduleTriggers()
        Dim id As Integer = FromReminder(Sub(d)
                                             ' A DAILY trigger for the newest reminder exists
                                             ' before OK is pressed. Single below then proves the
                                             ' save removed it rather than adding a second row.
                                             Exec(LocalDB, "INSERT INTO ScheduleTrigger (Schedule_ID, TriggerType) SELECT MAX(ID), 'DAILY' FROM ScheduledSMS")
                                             d.rdoOneTime.Checked = True
                                             d.chkEnabled.Checked = True
                                         End Sub)
        Dim row As DataRow = Triggers().Rows.Cast(Of DataRow).Single
        Assert.Equal(id, row("Schedule_ID"))
        Assert.Equal("ONETIME", row("TriggerType"))
        ' A one-time trigger's Details is On followed by the start date written as yyyy/MM/dd.
        Assert.Equal("On 2027/01/06", row("Details"))
        Assert.Equal(start, row("StartDate"))
        Assert.Equal(True, row("Enabled"))
    End Sub

    <Fact>
    Public Sub DailyTriggerSavesItsRecurCount()
        FromReminder(Sub(d)
                         d.rdoDaily.Checked = True
                         d.nudRecurDay.Value = 2
                     End Sub)
        ' A recur count of 2 names the interval. The second reminder, left at its default count,
        ' is described as Everyday.
        Assert.Equal("Every 2 days starting 2027/01/06", Triggers().Rows(0)("Details"))
        Assert.Equal(2, Triggers().Rows(0)("DailyWeeklyRecur"))
        FromReminder(Sub(d)
                         d.rdoDaily.Checked = True
                         d.chkEnabled.Checked = False
                     End Sub)
        ' The second reminder gets its own trigger, so replacement is per reminder and the first
        ' row stays.
        Dim everyday As DataRow = Triggers().Rows(1)
        Assert.Equal("Everyday starting 2027/01/06", everyday("Details"))
        Assert.Equal(False, everyday("Enabled"))
    End Sub

    <Fact>
    Public Sub WeeklyTriggerSavesItsWeekdays()
        FromReminder(Sub(d)
                         d.rdoWeekly.Checked = True
                         d.chkMonday.Checked = True
                         d.chkFriday.Checked = True
                     End Sub)
        Dim row As DataRow = Triggers().Rows(0)
        Assert.Equal("Every Monday,Friday Every week, starting 2027/01/06", row("Details"))
        ' Weekdays are stored as numbers with Monday as 1, so Monday and Friday become 1,5. The
        ' untouched weekly recur stays 1 and reads Every week.
        Assert.Equal("1,5", row("WeekDay"))
        Assert.Equal(1, row("DailyWeeklyRecur"))
    End Sub

    <Fact>
    Public Sub MonthlyTriggersSaveMonthsWithDaysOrNthWeekdays()
        FromReminder(Sub(d)
                         d.rdoMonthly.Checked = True
                         ' Month indexes 1 and 3 are saved as 01 and 03 (January, March). Day
                         ' indexes 0, 14 and 31 become 01, 15 and Last.
                         Pick(d, d.clbMonths, "clbMonths_SelectedValueChanged", 1, 3)
                         Pick(d, d.clbDays, "clbDays_SelectedValueChanged", 0, 14, 31)
                     End Sub)
        Dim onDays As DataRow = Triggers().Rows(0)
        Assert.Equal("01,03", onDays("Months"))
        Assert.Equal("01,15,Last", onDays("Days"))
        Assert.Equal("On day 01,15,Last of January,March starting 2027/01/06", onDays("Details"))

        FromReminder(Sub(d)
                         d.rdoMonthly.Checked = True
                         ' rdoOnDay switches from day numbers to nth weekdays. Nth indexes 0 and 4
                         ' are stored as 1 and 5 (First, Last), and weekday indexes 1 and 7 as
                         ' Monday and Sunday.
                         d.rdoOnDay.Checked = True
                         Pick(d, d.clbMonths, "clbMonths_SelectedValueChanged", 1, 3)
                         Pick(d, d.clbNthDays, "clbNthDays_SelectedValueChanged", 0, 4)
                         Pick(d, d.clbWeekDays, "clbWeekDays_SelectedValueChanged", 1, 7)
                     End Sub)
        Dim onNth As DataRow = Triggers().Rows(1)
        Assert.Equal("1,5", onNth("nthDay"))
        Assert.Equal("1,7", onNth("WeekDay"))
        Assert.Equal("Runs on the First,Last Monday,Sunday each January,March starting 2027/01/06", onNth("Details"))
    End Sub

    ''' <summary>
    ''' SetItemChecked fires no SelectedValueChanged. After every index is checked, the named
    ''' handler is therefore raised once by hand so the dialog reads the new checks.
    ''' </summary>
    Private Shared Sub Pick(ByVal dialog As frmSchedulerNewTrigger, ByVal list As CheckedListBox, ByVal handler As String, ByVal ParamArray indexes() As Integer)
        For Each index In indexes
            list.SetItemChecked(index, True)
        Next
        Raise(dialog, handler)
    End Sub

    <Fact>
    Public Sub MonthlyWithoutMonthAndCancelSaveNothing()
        ' The Scheduler button is pressed here before this test adds any reminder. The count of
        ' zero at the end covers this press too.
        Raise(OpenForm(Of frmScheduledSMS)("frmScheduledSMS"), "btnScheduler_Click")
        Dim stillOpen As Boolean
        FromReminder(Sub(d)
                         d.rdoMonthly.Checked = True
                         ' With Monthly chosen and no month checked, OK leaves the dialog visible.
                         ' FromReminder then presses Cancel, which must save nothing.
                         Raise(d, "btnOk_Click")
                         stillOpen = d.Visible
                     End Sub, ok:=False)
        Assert.True(stillOpen)
        ' A complete one-time trigger is also dropped when Cancel is pressed.
        FromReminder(Sub(d) d.rdoOneTime.Checked = True, ok:=False)
        Assert.Equal(0, Triggers().Rows.Count)
    End Sub

    <Fact>
    Public Sub SchedulerNewCreatesTheScheduleThroughItsProcedure()
        Dim form As frmScheduler = OpenForm(Of frmScheduler)("frmScheduler")
        form.txtName.Text = "Nightly report"
        ' New on the scheduler opens the trigger dialog, and here a disabled daily trigger is
        ' saved for the named schedule.
        Using answer As New ModalAnswer(Function(f)
                                            Dim dialog As frmSchedulerNewTrigger = CType(f, frmSchedulerNewTrigger)
                                            dialog.dtpStart.Value = start
                                            dialog.rdoDaily.Checked = True
                                            dialog.chkEnabled.Checked = False
                                            Raise(dialog, "btnOk_Click")
                                            Return DialogResult.Cancel
                                        End Function)
            Raise(form, "btnNew_Click")
        End Using
        Dim schedule As DataRow = Rows(LocalDB, "SELECT * FROM Schedule").Rows(0)
        Assert.Equal("Nightly report", schedule("Name"))
        ' Status follows the trigger's Enabled box, and TriggersDescription copies the trigger's
        ' Details.
        Assert.Equal("Disabled", schedule("Status"))
        Assert.Equal("Everyday starting 2027/01/06", schedule("TriggersDescription"))
        ' The trigger points at the schedule row the procedure inserted.
        Assert.Equal(schedule("ID"), Triggers().Rows(0)("Schedule_ID"))
        Assert.Equal(1, form.dgSchedules.Rows.Count)
        Assert.Equal("DAILY", form.dgSchedules.Rows(0).Cells("TriggerType").Value)

        ' Without sp_Insert_Schedule the save fails, and the message box text names
        ' CreateCommand_Sproc_New_Schedule_Row. The Finally block recreates the procedure so later
        ' tests can insert schedules again.
        Exec(LocalDB, "DROP PROCEDURE sp_Insert_Schedule")
        Try
            Dim dialog As New frmSchedulerNewTrigger(0, "No procedure")
            dialog.rdoDaily.Checked = True
            ' With no answer function, every modal box is answered Cancel and its text is kept in
            ' answer.Texts for the check below.
            Using answer As New ModalAnswer
                Raise(dialog, "btnOk_Click")
                Assert.Contains(answer.Texts, Function(t) t.StartsWith("CreateCommand_Sproc_New_Schedule_Row"))
            End Using
        Finally
            Exec(LocalDB, "CREATE PROCEDURE sp_Insert_Schedule @Name varchar(100), @Status varchar(20), @TriggersDescription varchar(500) AS BEGIN " &
                 "INSERT INTO Schedule (Name, Status, TriggersDescription) VALUES (@Name, @Status, @TriggersDescription) RETURN SCOPE_IDENTITY() END")
        End Try
        ' The failed save left the trigger count at the one row from the first half of the test.
        Assert.Equal(1, Triggers().Rows.Count)
    End Sub

    <Fact>
    Public Sub SchedulerEditsAWeeklyTriggerAndRebuildsItsDetails()
        ' The stored weekly trigger runs every 2 weeks on Monday only (WeekDay 1), is enabled, and
        ' has the old Details text.
        Exec(LocalDB, "INSERT INTO Schedule (Name, Status, TriggersDescription) VALUES ('Weekly', 'Ready', 'old')")
        Dim scheduleId As Integer = CInt(Scalar(LocalDB, "SELECT MAX(ID) FROM Schedule"))
        Exec(LocalDB, "INSERT INTO ScheduleTrigger (Schedule_ID, TriggerType, Details, StartDate, DailyWeeklyRecur, Months, [Days], nthDay, [WeekDay], [Enabled]) " &
             "VALUES (@p0, 'WEEKLY', 'old', @p1, 2, '', '', '', '1', 1)", scheduleId, start)
        Dim form As frmScheduler = OpenForm(Of frmScheduler)("frmScheduler")
        Dim shown As String = ""
        EditFirstTrigger(form, Sub(dialog)
                                   ' Captures what the dialog loaded from the row before anything
                                   ' changes: weekly, Monday but not Friday, recur 2, the start
                                   ' date, enabled, and the schedule's name.
                                   shown = String.Join("|", dialog.rdoWeekly.Checked, dialog.chkMonday.Checked, dialog.chkFriday.Checked, dialog.nudRecurWeek.Value, dialog.dtpStart.Value.Date = start, dialog.chkEnabled.Checked, dialog.txtName.Text)
                                   dialog.chkFriday.Checked = True
                               End Sub)
        Assert.Equal("True|True|False|2|True|True|Weekly", shown)
        Dim row As DataRow = Triggers().Rows(0)
        Assert.Equal("1,5", row("WeekDay"))
        Assert.Equal("Every Monday,Friday every 2 weeks, starting 2027/01/06", row("Details"))
        Assert.Equal(row("Details"), Scalar(LocalDB, "SELECT TriggersDescription FROM Schedule"))
        ' There is one detail row per chosen weekday. From Wednesday 6 January the next Monday is
        ' the 11th and the next Friday the 8th, and the trigger's NextRuntime takes the 8th, the
        ' earlier of the two.
        Dim details = Rows(LocalDB, "SELECT Weekday, NextRunTime FROM ScheduleTriggerDetails ORDER BY Weekday").Rows
        Assert.Equal(New Date(2027, 1, 11), details(0)("NextRunTime"))
        Assert.Equal(New Date(2027, 1, 8), details(1)("NextRunTime"))
        Assert.Equal(New Date(2027, 1, 8), row("NextRuntime"))
        Assert.Equal("Every Monday,Friday every 2 weeks, starting 2027/01/06", form.dgSchedules.Rows(0).Cells("Details").Value)

        ' Unchecking both days saves an empty WeekDay and deletes every detail row.
        EditFirstTrigger(form, Sub(dialog)
                                   dialog.chkMonday.Checked = False
                                   dialog.chkFriday.Checked = False
                               End Sub)
        Assert.Equal("", Triggers().Rows(0)("WeekDay"))
        Assert.Equal(0, CInt(Scalar(LocalDB, "SELECT COUNT(*) FROM ScheduleTriggerDetails")))
    End Sub

    ''' <summary>Double-clicks the first schedule, lets fill set up its trigger dialog, and presses OK.</summary>
    Private Shared Sub EditFirstTrigger(ByVal form As frmScheduler, ByVal fill As Action(Of frmSchedulerNewTrigger))
        ' Both the current cell and the event arguments (column 1, row 0) point at the first
        ' schedule before the double-click opens its trigger dialog.
        form.dgSchedules.CurrentCell = form.dgSchedules.Rows(0).Cells("Name")
        Using answer As New ModalAnswer(Function(f)
                                            fill(CType(f, frmSchedulerNewTrigger))
                                            Raise(f, "btnOk_Click")
                                            Return DialogResult.Cancel
                                        End Function)
            Raise(form, "dgSchedules_CellDoubleClick", New DataGridViewCellEventArgs(1, 0))
        End Using
    End Sub

    <Fact>
    Public Sub EditConstructorShowsAStoredMonthlyTrigger()
        ' The edit constructor gets a monthly nth-weekday trigger in stored form: months 01,03,
        ' days 01,15,Last, nth days 1,5, weekdays 1,7 and Enabled False. Each combo shows names
        ' joined with a trailing comma.
        Dim dialog As New frmSchedulerNewTrigger("1", "MONTHLY", "x", start, "0", "01,03", "01,15,Last", "1,5", "1,7", "False", 1, "Monthly", "")
        Assert.True(dialog.rdoMonthly.Checked)
        Assert.True(dialog.rdoOnDay.Checked)
        Assert.Equal("January,March,", dialog.cboMonths.Text)
        Assert.Equal("01,15,Last,", dialog.cboDays.Text)
        Assert.Equal("First,Last,", dialog.cboNthDays.Text)
        Assert.Equal("Monday,Sunday,", dialog.cboWeekdays.Text)
        Assert.False(dialog.chkEnabled.Checked)
        Assert.Equal("Edit Trigger", dialog.Text)

        ' Opening and closing the months list, then unchecking its selected month.
        Raise(dialog, "cboMonths_DropDown")
        ' OnLostFocus is protected, so reflection calls it. Losing focus rewrites the combo text
        ' from the checked months, which is unchanged here since no check moved.
        CallPrivate(dialog.clbMonths, "OnLostFocus", EventArgs.Empty)
        Assert.Equal("January,March,", dialog.cboMonths.Text)
        ' Index 3 is March. After it is unchecked, the next lost focus leaves only January.
        dialog.clbMonths.SelectedIndex = 3
        dialog.clbMonths.SetItemChecked(3, False)
        CallPrivate(dialog.clbMonths, "OnLostFocus", EventArgs.Empty)
        Assert.Equal("January,", dialog.cboMonths.Text)
    End Sub

    <Fact>
    Public Sub NamesBecomeTheStoredNumbers()
        Dim dialog As New frmSchedulerNewTrigger(0, "x")
        ' Month numbers are padded to two digits. Weekdays (Monday 1 to Sunday 7) and nth days
        ' (First 1, Fourth 4, Last 5) are not.
        Assert.Equal("01,03,12", CallPrivate(dialog, "ConvertMonthNamesToNumber", "January,March,December"))
        Assert.Equal("1,5,7", CallPrivate(dialog, "ConvertWeekdaysToNumber", "Monday,Friday,Sunday"))
        Assert.Equal("1,4,5", CallPrivate(dialog, "ConvertNthdaystoNumber", "First,Fourth,Last"))
    End Sub

    <Fact>
    Public Sub TargetDayIsTheFirstMatchingWeekdayFromTheLaterBase()
        Dim dialog As New frmSchedulerNewTrigger(0, "x")
        ' Returns the first date on or after the later of the start and the given last date that
        ' falls on the weekday number.
        Dim target = Function(last As String, weekday As Integer) CDate(CallPrivate(dialog, "LoopthruWeekdaysToGetTargetDay", start, last, weekday, 1))
        ' From Wednesday 6 January, Monday lands on the 11th, Wednesday on the 6th itself, and
        ' Sunday on the 10th.
        Assert.Equal(New Date(2027, 1, 11), target("", 1))
        Assert.Equal(New Date(2027, 1, 6), target("", 3))
        Assert.Equal(New Date(2027, 1, 10), target("", 7))
        ' A last date of Wednesday the 20th is later than the start, so the search begins there
        ' and the next Monday is the 25th. The 1st is earlier, so the start is kept and Monday is
        ' the 11th again.
        Assert.Equal(New Date(2027, 1, 25), target("2027-01-20", 1))
        Assert.Equal(New Date(2027, 1, 11), target("2027-01-01", 1))
    End Sub
End Class
