' Lets the user define when a schedule runs: once, daily, weekly, or monthly by chosen days or by
' nth weekday, and then saves that choice as a ScheduleTrigger row in the local database. Checked
' list boxes act as drop-down lists for the monthly combos; their change handlers rebuild
' comma-terminated combo text, which btnOk_Click trims, converts from names to numbers and turns
' into a readable description. The two-argument constructor starts a new trigger, and the other
' one loads an existing trigger through FillForms, which checks list items and then calls the same
' change handlers directly. The fields set in the constructors (LOGNew, INTScheduleID,
' STRScheduleTrigger_ID) decide whether btnOk_Click updates a trigger, inserts one under an
' existing schedule, or first creates the schedule through a stored procedure. Only the edit path
' rebuilds ScheduleTriggerDetails, and it writes rows only for weekly triggers.
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Threading.Thread
Imports System
Public Class frmSchedulerNewTrigger
    ''' <summary>
    ''' Shared by every instance of the form. It runs the plain DELETE, INSERT and scalar
    ''' statements, all of them against My.Settings.ConnectionStringLocalDB.
    ''' </summary>
    Shared qFunctions As New qlib.QClass
    ''' <summary>
    ''' Set by rdoMonthly_CheckedChanged to ONETIME, MONTHLY, WEEKLY or DAILY. btnOk_Click works
    ''' from its own local of the same name.
    ''' </summary>
    Private strTriggerType As String
    Public STRConnectionString As String
    ''' <summary>
    ''' Set only by the edit constructor. It is the ScheduleTrigger ID used in the UPDATE and the
    ''' key under which detail rows are deleted and written.
    ''' </summary>
    Private STRScheduleTrigger_ID As String
    ''' <summary>
    ''' False from the edit constructor and True from the two-argument constructor. In btnOk_Click
    ''' it chooses between updating the existing trigger and inserting a new one.
    ''' </summary>
    Private LOGNew As Boolean
    ''' <summary>
    ''' In new mode a value of 0 means no Schedule row exists yet, so btnOk_Click creates one before
    ''' inserting the trigger.
    ''' </summary>
    Private INTScheduleID As Integer
    ''' <summary>
    ''' Hides the other three checked lists, which share the area below the combos, so only the
    ''' months list can be shown over them.
    ''' </summary>
    Private Sub cboMonths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMonths.Click
        clbDays.Visible = False
        clbNthDays.Visible = False
        clbWeekDays.Visible = False
    End Sub

    ''' <summary>
    ''' Uses the checked list in place of the combo's own list. A second drop-down closes the months
    ''' list. The first one shows it, hides the controls it would cover, and closes the native list
    ''' by setting DroppedDown to False.
    ''' </summary>
    Private Sub cboMonths_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMonths.DropDown
        If clbMonths.Visible = True Then
            clbMonths.Visible = False
            cboMonths.Focus()
            Exit Sub
        Else
            clbMonths.Visible = True
            cboNthDays.Visible = False
            cboWeekdays.Visible = False
            clbDays.Visible = False
            clbMonths.Focus()
            cboMonths.Text = "Pick Months pls."
            cboMonths.DroppedDown = False
            cboMonths.Refresh()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Covers the case where the months list gets focus without a click on cboMonths: the other
    ''' lists are hidden here as well.
    ''' </summary>
    Private Sub clbMonths_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbMonths.GotFocus
        clbDays.Visible = False
        clbNthDays.Visible = False
        clbWeekDays.Visible = False

    End Sub
    ''' <summary>
    ''' Reverses what the DropDown handler hid, so the nth-day and weekday combos come back once the
    ''' user leaves the months list.
    ''' </summary>
    Private Sub clbMonths_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles clbMonths.LostFocus
        clbMonths.Visible = False
        cboNthDays.Visible = True
        cboWeekdays.Visible = True
    End Sub

    Private Sub cboMonths_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboMonths.GotFocus

    End Sub
    ''' <summary>
    ''' Accepts the user's selection in target months as text: January,February,...
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub clbMonths_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles clbMonths.SelectedValueChanged, clbMonths.LostFocus
        ' The text is rebuilt from all checked items on every change, and when the list loses
        ' focus, as unchecking the selected item changes no selection. So unchecked months drop
        ' out and the "Pick Months pls." prompt goes. Each entry ends with a comma, which
        ' btnOk_Click removes.
        cboMonths.Text = ""
        ' The handler reads neither sender nor e, so FillMonthly can call it with Nothing.
        ' CheckedItems follows list order rather than click order, so checking March and then
        ' January gives "January,March,".
        For Each aItem In clbMonths.CheckedItems
            With cboMonths
                'Append values into combobox
                .Text += aItem.ToString + ","
            End With
        Next

    End Sub

    ''' <summary>
    ''' Toggles the days list. Showing it hides the nth-day and weekday combos and lists, because it
    ''' is drawn over them. Hiding it restores both combos and returns focus to cboDays.
    ''' </summary>
    Private Sub cboDays_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cboDays.Click
        If clbDays.Visible = True Then
            clbDays.Visible = False
            cboNthDays.Visible = True
            cboWeekdays.Visible = True

            cboDays.Focus()
            Exit Sub
        Else
            clbDays.Visible = True
            cboNthDays.Visible = False
            cboWeekdays.Visible = False
            clbNthDays.Visible = False
            clbWeekDays.Visible = False
            clbDays.Focus()

            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Accepts th user's selection in target days:Last,11 etc
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub clbDays_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles clbDays.SelectedValueChanged, clbDays.LostFocus
        ' Example: with 2, 15 and Last checked, Right("0"+"2",2) gives "02", Right("015",2) gives
        ' "15", and the text becomes "02,15,Last,". Every number is therefore stored as two
        ' digits.
        cboDays.Text = ""
        For Each aItem In clbDays.CheckedItems
            With cboDays
                If aItem.ToString = "Last" Then
                    'Append values into combobox
                    .Text += aItem.ToString + ","
                Else
                    'Prepad value: 2 to 02                    
                    .Text += Microsoft.VisualBasic.Right("0" + aItem.ToString, 2) + ","
                End If

            End With
        Next


    End Sub

    Private Sub cboMonths_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cboMonths.MouseUp
        ' Need to prevent dropdown from reopening when same item selected.
        ' Use MouseUp event not available in Combo; so stuck with using the listbox
        Me.cboMonths.DroppedDown = False

    End Sub

    ''' <summary>
    ''' Unchecking also hides the days list so it cannot stay open over the nth-day controls.
    ''' btnOk_Click tests rdoOnDay, not this button, to pick the monthly mode.
    ''' </summary>
    Private Sub rdoDays_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoDays.CheckedChanged
        If rdoDays.Checked Then
            cboDays.Enabled = True
        Else
            cboDays.Enabled = False

            clbDays.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' When the button is unchecked, the combos keep their text, but btnOk_Click ignores it because
    ''' rdoOnDay is no longer checked.
    ''' </summary>
    Private Sub rdoOnDay_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoOnDay.CheckedChanged
        If rdoOnDay.Checked Then
            cboNthDays.Enabled = True
            cboWeekdays.Enabled = True

            cboNthDays.Visible = True
            cboWeekdays.Visible = True

        Else
            cboNthDays.Enabled = False
            cboWeekdays.Enabled = False

            clbNthDays.Visible = False
            clbWeekDays.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The weekday list is hidden first so the nth-day and weekday lists never show together. Both
    ''' combos stay visible in both branches, and closing the list moves focus to cboDays.
    ''' </summary>
    Private Sub cboNthDays_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cboNthDays.Click
        clbWeekDays.Visible = False
        If clbNthDays.Visible = True Then
            clbNthDays.Visible = False
            cboNthDays.Visible = True
            cboWeekdays.Visible = True

            cboDays.Focus()
            Exit Sub
        Else
            clbNthDays.Visible = True
            cboNthDays.Visible = True
            cboWeekdays.Visible = True

            Exit Sub
        End If

    End Sub

    Private Sub cboNthDays_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cboNthDays.MouseUp
        ' Need to prevent dropdown from reopening when same item selected.
        ' Use MouseUp event not available in Combo; so stuck with using the listbox
        Me.cboNthDays.DroppedDown = False

    End Sub

    Private Sub clbNthDays_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles clbNthDays.LostFocus

    End Sub
    ''' <summary>
    ''' Concatenates the user's Nth day selections(weekday month) into combobox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub clbNthDays_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles clbNthDays.SelectedValueChanged, clbNthDays.LostFocus
        ' Example: First and Last checked gives "First,Last,". btnOk_Click trims the comma and
        ' ConvertNthdaystoNumber turns it into "1,5".
        cboNthDays.Text = ""
        For Each aItem In clbNthDays.CheckedItems
            With cboNthDays
                'Append values into combobox
                .Text += aItem.ToString + ","
            End With
        Next

    End Sub

    ''' <summary>
    ''' Toggles the weekday list without touching the nth-day list. cboWeekdays_GotFocus hides that
    ''' list when the combo gets focus.
    ''' </summary>
    Private Sub cboWeekdays_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cboWeekdays.Click
        If clbWeekDays.Visible = True Then
            clbWeekDays.Visible = False
            cboNthDays.Visible = True
            cboWeekdays.Visible = True

            cboDays.Focus()
            Exit Sub
        Else
            clbWeekDays.Visible = True
            cboNthDays.Visible = True
            cboWeekdays.Visible = True

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Closes the months, days and nth-day lists so the weekday list is the only one that can be
    ''' open while this combo has focus.
    ''' </summary>
    Private Sub cboWeekdays_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboWeekdays.GotFocus
        clbMonths.Visible = False
        clbDays.Visible = False
        clbNthDays.Visible = False

    End Sub

    Private Sub clbWeekDays_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles clbWeekDays.MouseUp
        ' Need to prevent dropdown from reopening when same item selected.
        ' Use MouseUp event not available in Combo; so stuck with using the listbox

        Me.cboWeekdays.DroppedDown = False
    End Sub
    ''' <summary>
    ''' Appends the selected weekdays into combo
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub clbWeekDays_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles clbWeekDays.SelectedValueChanged, clbWeekDays.LostFocus
        ' FillMonthly and FillWeekly also call this handler directly with Nothing; it reads only
        ' clbWeekDays.CheckedItems.
        cboWeekdays.Text = ""
        For Each aItem In clbWeekDays.CheckedItems
            With cboWeekdays
                'Append values into combobox
                .Text += aItem.ToString + ","
            End With
        Next
    End Sub

    ''' <summary>
    ''' Show and hide granular dialogs depending on periodicity type
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>action</remarks>
    Private Sub rdoMonthly_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoMonthly.CheckedChanged, rdoDaily.CheckedChanged, rdoWeekly.CheckedChanged, rdoOneTime.CheckedChanged
        ' The first Case whose radio is checked wins. One-time hides all three panels because only
        ' dtpStart applies to it.
        Select Case True
            Case rdoOneTime.Checked
                pnlDaily.Visible = False
                pnlWeekly.Visible = False
                pnlMonthly.Visible = False
                strTriggerType = "ONETIME"
            Case rdoMonthly.Checked
                pnlMonthly.Visible = True
                pnlWeekly.Visible = False
                pnlDaily.Visible = False
                strTriggerType = "MONTHLY"
            Case rdoWeekly.Checked
                pnlWeekly.Visible = True
                pnlMonthly.Visible = False
                pnlDaily.Visible = False
                strTriggerType = "WEEKLY"
            Case rdoDaily.Checked
                pnlWeekly.Visible = False
                pnlMonthly.Visible = False
                pnlDaily.Visible = True
                strTriggerType = "DAILY"
        End Select

    End Sub

    Private Sub rdoOneTime_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoOneTime.CheckedChanged

    End Sub

    ''' <summary>
    ''' Clicking the on-day option closes any open weekday list, so the user starts from the combos.
    ''' </summary>
    Private Sub rdoOnDay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rdoOnDay.Click
        clbWeekDays.Visible = False
    End Sub
    ''' <summary>
    ''' Insert newly created trigger 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        ' This local holds the type chosen from the radio buttons below. It is independent of the
        ' field of the same name.
        Dim strTriggerType As String
        Dim STRDetails As String
        Dim STRSQL As String
        Dim saveMonths As String
        Dim saveDays As String
        Dim strnthDays As String
        Dim strWeekDays As String
        Dim strDailyWeeklyRecur As String
        Dim strEnabled As String
        Dim INTNewScheduleID As Integer

        ' Without the date picker no description or start date can be built, so the method leaves
        ' and nothing is saved.
        If dtpStart Is Nothing Then Exit Sub
        strTriggerType = ""
        STRDetails = ""

        ' These defaults are what one-time and monthly triggers store: recur "0" and empty month,
        ' day, nth-day and weekday text. strEnabled is set again from chkEnabled after the Select.
        strDailyWeeklyRecur = "0"
        saveMonths = ""
        strnthDays = ""
        strWeekDays = ""
        saveDays = ""
        strEnabled = "1"

        ' Each branch builds the human-readable description and fills only the storage strings its
        ' periodicity uses.
        Select Case True
            Case rdoOneTime.Checked
                STRDetails = "On " & dtpStart.Value.ToString("yyyy/MM/dd")
                strTriggerType = "ONETIME"
            Case rdoMonthly.Checked
                ' A monthly trigger with no months leaves here, so nothing is saved and the form
                ' stays open.
                If cboMonths.Text.Length = 0 Then Exit Sub
                ' Drops the trailing comma added by the list handler, for example "January,March,"
                ' becomes "January,March".
                saveMonths = Microsoft.VisualBasic.Left(cboMonths.Text, cboMonths.Text.Length - 1)

                If rdoOnDay.Checked Then
                    ' The length guards matter because Left with a length of -1 throws. An empty
                    ' combo therefore leaves its string empty instead of failing, and the
                    ' description then gets blank gaps.
                    If cboNthDays.Text.Length > 0 Then strnthDays = Microsoft.VisualBasic.Left(cboNthDays.Text, cboNthDays.Text.Length - 1)
                    If cboWeekdays.Text.Length > 0 Then strWeekDays = Microsoft.VisualBasic.Left(cboWeekdays.Text, cboWeekdays.Text.Length - 1)

                    STRDetails = "Runs on the " & strnthDays & " " & strWeekDays & " each " & saveMonths & " starting " & dtpStart.Value.ToString("yyyy/MM/dd")
                Else
                    ' saveDays keeps the padded form, for example "02,Last". This is what is
                    ' stored in the Days column, because there is no conversion step for days.
                    If cboDays.Text.Length > 0 Then saveDays = Microsoft.VisualBasic.Left(cboDays.Text, cboDays.Text.Length - 1)
                    STRDetails = "On day " & saveDays & " of " & saveMonths & " starting " & dtpStart.Value.ToString("yyyy/MM/dd")
                End If
                strTriggerType = "MONTHLY"
            Case rdoWeekly.Checked
                ' Weekday names come from the seven check boxes on the weekly panel, not from
                ' clbWeekDays, and are built in Sunday-to-Saturday order.
                Dim SaveThese As String = ""

                If chkSunday.Checked Then SaveThese = SaveThese + "Sunday" + ","
                If chkMonday.Checked Then SaveThese = SaveThese + "Monday" + ","
                If chkTuesday.Checked Then SaveThese = SaveThese + "Tuesday" + ","
                If chkWednesday.Checked Then SaveThese = SaveThese + "Wednesday" + ","
                If chkThursday.Checked Then SaveThese = SaveThese + "Thursday" + ","
                If chkFriday.Checked Then SaveThese = SaveThese + "Friday" + ","
                If chkSaturday.Checked Then SaveThese = SaveThese + "Saturday" + ","

                strDailyWeeklyRecur = nudRecurWeek.Value.ToString
                ' The trim runs only when a box was ticked, so with no days ticked strWeekDays
                ' stays empty and no weekly detail rows are written later.
                If SaveThese.Length > 0 Then SaveThese = Microsoft.VisualBasic.Left(SaveThese, SaveThese.Length - 1)
                strWeekDays = SaveThese
                STRDetails = "Every " & SaveThese & " every " & strDailyWeeklyRecur & " weeks, starting " & dtpStart.Value.ToString("yyyy/MM/dd")
                strTriggerType = "WEEKLY"
            Case rdoDaily.Checked
                strDailyWeeklyRecur = nudRecurDay.Value.ToString
                STRDetails = "Every " & strDailyWeeklyRecur & " days starting " & dtpStart.Value.ToString("yyyy/MM/dd")
                strTriggerType = "DAILY"
        End Select

        'Convert words to numbers for storage
        saveMonths = ConvertMonthNamesToNumber(saveMonths)
        ' Names become codes for storage. "January,March" becomes "01,03", "Monday,Sunday" becomes
        ' "1,7" and "First,Last" becomes "1,5". Empty strings pass through unchanged.
        strWeekDays = ConvertWeekdaysToNumber(strWeekDays)
        strnthDays = ConvertNthdaystoNumber(strnthDays)
        strEnabled = IIf(chkEnabled.Checked, "1", "0")

        ' These replacements are case-sensitive and match the wording above. For example, a daily
        ' recur of 1 gives "Everyday starting …", and weekly Monday with recur 1 becomes "Every
        ' Monday Every week, starting …".
        STRDetails = STRDetails.Replace("Every 1 days", "Everyday")
        STRDetails = STRDetails.Replace("every 1 weeks", "Every week")

        ' In edit mode the trigger row is updated, the same description is copied to the parent
        ' Schedule's TriggersDescription, and then the detail rows are rebuilt.
        If LOGNew = False Then
            STRSQL = ""
            STRSQL += " UPDATE ScheduleTrigger SET "
            STRSQL += "  TriggerType = @TriggerType "
            STRSQL += " ,Details = @Details "
            STRSQL += " ,StartDate = @StartDate "
            ' DailyWeeklyRecur and Enabled are written as literal text, not parameters. Their
            ' values are a NumericUpDown value or "0", and "1" or "0".
            STRSQL += " ,DailyWeeklyRecur = " & strDailyWeeklyRecur
            STRSQL += " ,Months = @Months "
            STRSQL += " ,[Days] = @Days "
            STRSQL += " ,nthDay = @nthDay "
            STRSQL += " ,[WeekDay] = @WeekDay "
            STRSQL += " ,[Enabled] = " & strEnabled
            STRSQL += " WHERE ID = @ID"
            ' ExecuteParameterizedCommand shows an error in a message box and does not rethrow it,
            ' so the following statements still run and the form still closes after a failure.
            ExecuteParameterizedCommand(STRSQL, My.Settings.ConnectionStringLocalDB, _
                New SqlClient.SqlParameter("@TriggerType", strTriggerType), _
                New SqlClient.SqlParameter("@Details", STRDetails), _
                New SqlClient.SqlParameter("@StartDate", dtpStart.Value.ToString("yyyy/MM/dd")), _
                New SqlClient.SqlParameter("@Months", saveMonths), _
                New SqlClient.SqlParameter("@Days", saveDays), _
                New SqlClient.SqlParameter("@nthDay", strnthDays), _
                New SqlClient.SqlParameter("@WeekDay", strWeekDays), _
                New SqlClient.SqlParameter("@ID", STRScheduleTrigger_ID))

            STRSQL = ""
            STRSQL += " UPDATE Schedule SET"
            STRSQL += " TriggersDescription = @TriggersDescription "
            STRSQL += " WHERE ID = " & INTScheduleID.ToString
            ExecuteParameterizedCommand(STRSQL, My.Settings.ConnectionStringLocalDB, _
                New SqlClient.SqlParameter("@TriggersDescription", STRDetails))

            ' The start date string and the recur string are converted implicitly to the Date and
            ' Int32 parameters. Both IDs refer to the trigger and schedule being edited.
            UpdateScheduleTrigger_Details(strTriggerType, dtpStart.Value.ToString("yyyy/MM/dd"), strDailyWeeklyRecur, saveMonths, saveDays, strnthDays, strWeekDays, strEnabled, INTScheduleID.ToString, STRScheduleTrigger_ID)
        Else
            ' A schedule ID of 0 means the Schedule row must be created first; its new ID then
            ' becomes the trigger's Schedule_ID.
            If INTScheduleID = 0 Then
                Dim strStatus As String

                ' The status is Ready when the trigger is enabled and Disabled otherwise; it is
                ' passed to the stored procedure with the name and description.
                strStatus = IIf(strEnabled = 1, "Ready", "Disabled")

                'create schedule  
                INTNewScheduleID = CreateCommand_SProc_New_Schedule_row(txtName.Text, strStatus, STRDetails)
                ' Without a new schedule id, nothing is saved and the form stays open.
                If INTNewScheduleID = 0 Then Exit Sub

                STRSQL = ""
                STRSQL += " INSERT INTO ScheduleTrigger (TriggerType,Details,StartDate,DailyWeeklyRecur,Months,[Days],nthDay,[WeekDay],[Enabled],Schedule_ID) "

                STRSQL += " VALUES (@TriggerType, @Details, @StartDate "
                STRSQL += " , " & strDailyWeeklyRecur & ", @Months, @Days, @nthDay, @WeekDay "
                STRSQL += " , " & strEnabled & "," & INTNewScheduleID.ToString & ") "

                ' Any existing trigger rows for the schedule are deleted before the insert, so
                ' after saving the schedule has just this one trigger. The new-trigger path writes
                ' no ScheduleTriggerDetails rows.
                qFunctions.CreateCommand("DELETE  ScheduleTrigger WHERE Schedule_ID = " & INTNewScheduleID.ToString, My.Settings.ConnectionStringLocalDB)
                ExecuteParameterizedCommand(STRSQL, My.Settings.ConnectionStringLocalDB, _
                    New SqlClient.SqlParameter("@TriggerType", strTriggerType), _
                    New SqlClient.SqlParameter("@Details", STRDetails), _
                    New SqlClient.SqlParameter("@StartDate", dtpStart.Value.ToString("yyyy/MM/dd")), _
                    New SqlClient.SqlParameter("@Months", saveMonths), _
                    New SqlClient.SqlParameter("@Days", saveDays), _
                    New SqlClient.SqlParameter("@nthDay", strnthDays), _
                    New SqlClient.SqlParameter("@WeekDay", strWeekDays))

            Else

                STRSQL = ""
                STRSQL += " INSERT INTO ScheduleTrigger (TriggerType,Details,StartDate,DailyWeeklyRecur,Months,[Days],nthDay,[WeekDay],[Enabled],Schedule_ID) "

                STRSQL += " VALUES (@TriggerType, @Details, @StartDate "
                STRSQL += " , " & strDailyWeeklyRecur & ", @Months, @Days, @nthDay, @WeekDay "
                STRSQL += " , " & strEnabled & "," & INTScheduleID.ToString & ") "

                ' Same delete-then-insert as the branch above, keyed on the existing schedule ID
                ' passed to the constructor.
                qFunctions.CreateCommand("DELETE  ScheduleTrigger WHERE Schedule_ID = " & INTScheduleID.ToString, My.Settings.ConnectionStringLocalDB)
                ExecuteParameterizedCommand(STRSQL, My.Settings.ConnectionStringLocalDB, _
                    New SqlClient.SqlParameter("@TriggerType", strTriggerType), _
                    New SqlClient.SqlParameter("@Details", STRDetails), _
                    New SqlClient.SqlParameter("@StartDate", dtpStart.Value.ToString("yyyy/MM/dd")), _
                    New SqlClient.SqlParameter("@Months", saveMonths), _
                    New SqlClient.SqlParameter("@Days", saveDays), _
                    New SqlClient.SqlParameter("@nthDay", strnthDays), _
                    New SqlClient.SqlParameter("@WeekDay", strWeekDays))

            End If
        End If

        ' The form closes only when no earlier Exit Sub was taken, so a rejected monthly or
        ' schedule creation leaves the dialog open for correction.
        Me.Close()

        Exit Sub

    End Sub
    ''' <summary>
    ''' Deletes every detail row of the trigger, then rebuilds them for weekly triggers only. It
    ''' writes one row per weekday code, each with its first run date, and then copies the earliest
    ''' of those dates to ScheduleTrigger.NextRuntime. Monthly and daily triggers end with no detail
    ''' rows.
    ''' </summary>
    Private Sub UpdateScheduleTrigger_Details(ByVal _strTriggerType As String, ByVal _dteStartDate As Date, ByVal intDailyWeeklyRecur As Int32, ByVal _strMonths As String, ByVal _strDays As String, ByVal _strnthDay As String, ByVal _strWeekDay As String, ByVal _strEnabled As String, ByVal _strSchedule_ID As String, ByVal _strScheduleTrigger_ID As String)
        Dim STRSQL As String
        STRSQL = ""
        ' The delete uses the field, while the later statements use the _strScheduleTrigger_ID
        ' parameter. btnOk_Click passes the field as that parameter, so both name the same
        ' trigger.
        STRSQL += " DELETE ScheduleTriggerDetails WHERE ScheduleTrigger_ID = " & STRScheduleTrigger_ID

        qFunctions.CreateCommand(STRSQL, My.Settings.ConnectionStringLocalDB)

        Select Case _strTriggerType
            Case "WEEKLY"
                ' With no weekday ticked there is no run day, so no detail rows are written.
                If _strWeekDay.Length = 0 Then Exit Select

                STRSQL = ""
                Dim dteFirstDate As Date
                Dim strDetails() As String

                ' Example: "1,5" splits into "1" and "5", giving one SELECT row per weekday.
                strDetails = Split(_strWeekDay, ",")

                For intLoop = 0 To strDetails.Length - 1
                    ' The weekday code string, for example "5", is converted implicitly to the
                    ' function's Integer weekday parameter. The next-run text box supplies the
                    ' last run time.
                    dteFirstDate = LoopthruWeekdaysToGetTargetDay(_dteStartDate.ToString("yyyy-MM-dd"), txtNextRunTime.Text, strDetails(intLoop), nudRecurDay.Value)
                    STRSQL += " SELECT 'WEEKLY',  '" & _dteStartDate.ToString("yyyy-MM-dd") & "' , " & intDailyWeeklyRecur.ToString
                    STRSQL += ", '" & strDetails(intLoop) & "' , " & _strEnabled
                    STRSQL += ", " & _strSchedule_ID & ", " & _strScheduleTrigger_ID
                    STRSQL += ", '" & dteFirstDate.ToString("yyyy-MM-dd") & "' "
                    ' Each SELECT ends in " UNION". The trim below removes the last five
                    ' characters, which are exactly the final "UNION", leaving a valid chain such
                    ' as "SELECT … UNION SELECT … ".
                    STRSQL += " UNION"
                Next

                If STRSQL.Length > 0 Then STRSQL = Microsoft.VisualBasic.Left(STRSQL, STRSQL.Length - 5)

                ' The SELECT columns must stay in this order: type, start date, recur, weekday,
                ' enabled, schedule ID, trigger ID, next run time. Adding a column means changing
                ' both places.
                STRSQL = " INSERT INTO ScheduleTriggerDetails (TriggerType,StartDate, DailyWeeklyRecur, Weekday, Enabled, Schedule_ID, ScheduleTrigger_ID, NextRunTime ) " + STRSQL

                qFunctions.CreateCommand(STRSQL, My.Settings.ConnectionStringLocalDB)
                STRSQL = ""
                ' The earliest first run among the weekday rows becomes the trigger's next run.
                STRSQL += " SELECT TOP 1 NextRunTime FROM ScheduleTriggerdetails WHERE ScheduleTrigger_ID = " & _strScheduleTrigger_ID & " ORDER BY NextRunTime "
                Dim dteNextRuntime As Date = qFunctions.GetScalar(STRSQL, My.Settings.ConnectionStringLocalDB)

                STRSQL = ""
                STRSQL += " UPDATE ScheduleTrigger SET NextRuntime = '" & dteNextRuntime.ToString("yyyy-MM-dd") & "' WHERE ID = " & _strScheduleTrigger_ID
                qFunctions.CreateCommand(STRSQL, My.Settings.ConnectionStringLocalDB)

            Case "MONTHLY"

            Case "DAILY"

        End Select

    End Sub
    ''' <summary>
    ''' Returns the first date on or after a base date that falls on the given weekday. The base is
    ''' the start date, or the last run time when that parses as a date and is later. Example: the
    ''' base is a Wednesday and the weekday is 1. The loop tests Wednesday, Thursday and so on until
    ''' it reaches Monday, which is at most six days later. If the base is already that weekday, the
    ''' base itself is returned.
    ''' </summary>
    Private Function LoopthruWeekdaysToGetTargetDay(ByVal _dteStartDate As Date, ByVal _strLastRunTime As String, ByVal _intWeekDay As Integer, ByVal _intRecur As Integer)
        Dim _dteFirstDate As Date
        Dim _dteRuntime As Date
        Dim _dteDateToWorkWith As Date

        Select Case True
            ' An empty or unparsable last run time falls back to the start date.
            Case Not IsDate(_strLastRunTime)
                _dteDateToWorkWith = _dteStartDate
            ' The string is converted implicitly to a Date for this comparison; that is safe here
            ' only because the previous Case has already shown it parses.
            Case _dteStartDate >= _strLastRunTime
                _dteDateToWorkWith = _dteStartDate
            Case Else
                _dteDateToWorkWith = _strLastRunTime
        End Select

        _dteFirstDate = _dteDateToWorkWith
        ' _dteRuntime starts at the Date default, which is below any base date, so the loop always
        ' runs at least once.
        Do Until _dteRuntime >= _dteDateToWorkWith
            ' Code 7 is Sunday in the stored format but 0 in DayOfWeek. The codes 1 to 6 line up
            ' with Monday to Saturday directly.
            If _dteFirstDate.DayOfWeek = IIf(_intWeekDay = 7, 0, _intWeekDay) Then
                _dteRuntime = _dteFirstDate
            End If
            _dteFirstDate = DateAdd(DateInterval.Day, 1, _dteFirstDate)

        Loop
        Return _dteRuntime

    End Function

    ''' <summary>
    ''' Replaces weekday names with the codes 1 (Monday) to 7 (Sunday). FillWeekly reads the same
    ''' codes back. Separators are left untouched, so "Monday,Sunday" becomes "1,7".
    ''' </summary>
    Private Function ConvertWeekdaysToNumber(ByVal _strWeekdays As String) As Object
        _strWeekdays = _strWeekdays.Replace("Monday", "1")
        _strWeekdays = _strWeekdays.Replace("Tuesday", "2")
        _strWeekdays = _strWeekdays.Replace("Wednesday", "3")
        _strWeekdays = _strWeekdays.Replace("Thursday", "4")
        _strWeekdays = _strWeekdays.Replace("Friday", "5")
        _strWeekdays = _strWeekdays.Replace("Saturday", "6")
        _strWeekdays = _strWeekdays.Replace("Sunday", "7")
        Return _strWeekdays
    End Function
    ''' <summary>
    ''' Replaces month names with two-digit codes, for example "March,October" becomes "03,10". The
    ''' two-digit form lets FillMonthly search the stored text for fixed two-character strings.
    ''' </summary>
    Private Function ConvertMonthNamesToNumber(ByVal _strMonthNames As String) As Object
        _strMonthNames = _strMonthNames.Replace("January", "01")
        _strMonthNames = _strMonthNames.Replace("February", "02")
        _strMonthNames = _strMonthNames.Replace("March", "03")
        _strMonthNames = _strMonthNames.Replace("April", "04")
        _strMonthNames = _strMonthNames.Replace("May", "05")
        _strMonthNames = _strMonthNames.Replace("June", "06")
        _strMonthNames = _strMonthNames.Replace("July", "07")
        _strMonthNames = _strMonthNames.Replace("August", "08")
        _strMonthNames = _strMonthNames.Replace("September", "09")
        _strMonthNames = _strMonthNames.Replace("October", "10")
        _strMonthNames = _strMonthNames.Replace("November", "11")
        _strMonthNames = _strMonthNames.Replace("December", "12")
        Return _strMonthNames
    End Function
    ''' <summary>
    ''' Replaces month names with unpadded numbers, for example "March,October" becomes "3,10".
    ''' </summary>
    Private Function ConvertNumberToMonthNames(ByVal _strMonthNames As String) As Object
        _strMonthNames = _strMonthNames.Replace("January", "1")
        _strMonthNames = _strMonthNames.Replace("February", "2")
        _strMonthNames = _strMonthNames.Replace("March", "3")
        _strMonthNames = _strMonthNames.Replace("April", "4")
        _strMonthNames = _strMonthNames.Replace("May", "5")
        _strMonthNames = _strMonthNames.Replace("June", "6")
        _strMonthNames = _strMonthNames.Replace("July", "7")
        _strMonthNames = _strMonthNames.Replace("August", "8")
        _strMonthNames = _strMonthNames.Replace("September", "9")
        _strMonthNames = _strMonthNames.Replace("October", "10")
        _strMonthNames = _strMonthNames.Replace("November", "11")
        _strMonthNames = _strMonthNames.Replace("December", "12")
        Return _strMonthNames
    End Function
    ''' <summary>
    ''' Replaces First to Fourth with 1 to 4 and Last with 5. FillMonthly decodes code n by checking
    ''' clbNthDays item n-1.
    ''' </summary>
    Private Function ConvertNthdaystoNumber(ByVal _strNthDays As String) As Object
        _strNthDays = _strNthDays.Replace("First", "1")
        _strNthDays = _strNthDays.Replace("Second", "2")
        _strNthDays = _strNthDays.Replace("Third", "3")
        _strNthDays = _strNthDays.Replace("Fourth", "4")
        _strNthDays = _strNthDays.Replace("Last", "5")
        Return _strNthDays
    End Function

    Private Sub frmSchedulerNewTrigger_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection string is chosen from the main form's status label text. The
        ' stored-procedure call and the NextRunTime lookup use the local database, where the
        ' trigger rows are written.
        If My.Forms.mdiForm.StatusStrip1.Items("ToolStripStatusLabel1").Text = "Access:Disconnected" Then
            STRConnectionString = mdiForm.GlobalVariables.ConnectionStringLocalDB
        Else
            STRConnectionString = mdiForm.GlobalVariables.STRConnectionStringFleet
        End If

    End Sub

    ''' <summary>
    ''' Edit mode. The IDs and LOGNew can be set before InitializeComponent, but the text boxes and
    ''' FillForms need the controls, so they come after it. Checking a radio in FillForms raises its
    ''' CheckedChanged handler, which shows the matching panel.
    ''' </summary>
    Sub New(ByVal _strID As String, ByVal _strTriggerType As String, ByVal _strDetails As String, ByVal _dteStartDate As Date, ByVal _strDailyWeeklyRecur As String, ByVal _strMonths As String, ByVal _strDays As String, ByVal _strNthDay As String, ByVal _strWeekday As String, ByVal _strEnabled As String, ByVal _intScheduleID As Integer, ByVal _strName As String, ByVal _strNextRunTime As String)
        MyBase.New()
        LOGNew = False

        STRScheduleTrigger_ID = _strID
        INTScheduleID = _intScheduleID

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtName.Text = _strName
        txtNextRunTime.Text = _strNextRunTime
        FillForms(_strTriggerType, _strDetails, _dteStartDate, _strDailyWeeklyRecur, _strMonths, _strDays, _strNthDay, _strWeekday, _strEnabled)
        Me.Text = "Edit Trigger"

    End Sub


    ''' <summary>
    ''' New mode. STRScheduleTrigger_ID stays unset and the controls keep their designer defaults.
    ''' Passing 0 makes btnOk_Click create the Schedule row.
    ''' </summary>
    Sub New(ByVal _intScheduleID As Integer, ByVal _strName As String)
        MyBase.New()

        LOGNew = True

        INTScheduleID = _intScheduleID

        ' This call is required by the designer.
        InitializeComponent()

        txtName.Text = _strName

    End Sub

    ''' <summary>
    ''' Sets the periodicity radio and then the controls for that type only. Enabled is checked only
    ''' when the stored text is exactly "True".
    ''' </summary>
    Private Sub FillForms(ByVal _strTriggerType As String, ByVal _strDetails As String, ByVal _dteStartDate As Date, ByVal _strDailyWeeklyRecur As String, ByVal _strMonths As String, ByVal _strDays As String, ByVal _strNthDay As String, ByVal _strWeekday As String, ByVal _strEnabled As String)
        Select Case _strTriggerType
            Case "MONTHLY"
                rdoMonthly.Checked = True

                FillMonthly(_dteStartDate, _strMonths, _strDays, _strNthDay, _strWeekday)

            Case "WEEKLY"
                rdoWeekly.Checked = True

                FillWeekly(_dteStartDate, _strDailyWeeklyRecur, _strWeekday)

            Case "ONETIME"
                rdoOneTime.Checked = True
                dtpStart.Value = _dteStartDate

            Case "DAILY"
                rdoDaily.Checked = True
                dtpStart.Value = _dteStartDate
                ' The recur string is converted implicitly to the NumericUpDown's Decimal value,
                ' so it must hold a number inside the control's range.
                nudRecurDay.Value = _strDailyWeeklyRecur
        End Select

        chkEnabled.Checked = IIf(_strEnabled = "True", True, False)

    End Sub

    ''' <summary>
    ''' Rebuilds the monthly panel from stored codes. Each list is checked by searching the stored
    ''' text for an index-based string, and then the matching change handler is called so the combos
    ''' show the names.
    ''' </summary>
    Private Sub FillMonthly(ByVal _dteStartDate As Date, ByVal _strMonths As String, ByVal _strDays As String, ByVal _strNthDay As String, ByVal _strWeekday As String)
        Dim intLoop As Integer
        Dim strReadableName As String
        Dim strReadableDaysName As String
        Dim intDayLoop As Integer
        Dim intNthLooper As Integer
        Dim intWeekDayLooper As Integer

        dtpStart.Value = _dteStartDate

        'Decodes Months to be displayed in Combo the string of  numbers:: 02,03,05,09,12 etc. 
        For intLoop = 0 To clbMonths.Items.Count - 1
            ' With no stored months the loop stops at once and no month is checked.
            If _strMonths.Length = 0 Then Exit For
            strReadableName = Microsoft.VisualBasic.Right("0" + intLoop.ToString, 2)
            If _strMonths.Contains(strReadableName) Then clbMonths.SetItemChecked(intLoop, True)

        Next intLoop

        'then display the month names in the combo:: January, February, March, May, ..
        If _strMonths.Length > 0 Then
            ' Called directly because SetItemChecked does not change the selection; this rebuilds
            ' cboMonths.Text from the checked items.
            clbMonths_SelectedValueChanged(Nothing, Nothing)
        End If

        'Decode the string numbers into target days
        If _strDays.Length > 0 Then
            rdoDays.Checked = True
        End If

        For intDayLoop = 0 To clbDays.Items.Count - 1
            strReadableDaysName = Microsoft.VisualBasic.Right("0" + intDayLoop.ToString, 2)
            If _strDays.Contains(strReadableDaysName) Then clbDays.SetItemChecked(intDayLoop - 1, True)
        Next
        ' "Last" is not a number, so it is matched by name and mapped to the final list item.
        If _strDays.Contains("Last") Then clbDays.SetItemChecked(clbDays.Items.Count - 1, True)

        clbDays_SelectedValueChanged(Nothing, Nothing)

        ' Stored nth-day codes select the on-day mode; otherwise the specific-days mode is used.
        If _strNthDay.Length > 0 Then
            rdoOnDay.Checked = True
        Else
            rdoDays.Checked = True 'The default choice
        End If

        'Decode nth days
        For intNthLooper = 0 To clbNthDays.Items.Count - 1
            ' Example: stored "1,5" checks items 0 and 4.
            If _strNthDay.Contains((intNthLooper + 1).ToString) Then clbNthDays.SetItemChecked(intNthLooper, True)
        Next
        clbNthDays_SelectedValueChanged(Nothing, Nothing)

        For intWeekDayLooper = 0 To clbWeekDays.Items.Count - 1
            If _strWeekday.Contains(intWeekDayLooper.ToString) Then clbWeekDays.SetItemChecked(intWeekDayLooper, True)
        Next
        clbWeekDays_SelectedValueChanged(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Each weekday code is a single digit from 1 to 7, so a substring test per digit is enough to
    ''' recover the ticked boxes. The mapping is the same as ConvertWeekdaysToNumber.
    ''' </summary>
    Private Sub FillWeekly(ByVal _dteStartDate As Date, ByVal _strDailyWeeklyRecur As String, ByVal _strWeekday As String)
        dtpStart.Value = _dteStartDate


        'Decode current triggerdetails record selection for weekdays 
        If _strWeekday.Contains("1") Then chkMonday.Checked = True
        If _strWeekday.Contains("2") Then chkTuesday.Checked = True
        If _strWeekday.Contains("3") Then chkWednesday.Checked = True
        If _strWeekday.Contains("4") Then chkThursday.Checked = True
        If _strWeekday.Contains("5") Then chkFriday.Checked = True
        If _strWeekday.Contains("6") Then chkSaturday.Checked = True
        If _strWeekday.Contains("7") Then chkSunday.Checked = True

        nudRecurWeek.Value = _strDailyWeeklyRecur

        clbWeekDays_SelectedValueChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Runs the stored procedure sp_Insert_Schedule against the local database with the name,
    ''' status and description. It returns the procedure's return value, which btnOk_Click uses as
    ''' the new schedule's ID. A return of 0 shows a message box with the value and makes the caller
    ''' stop without saving.
    ''' </summary>
    Public Function CreateCommand_SProc_New_Schedule_row(ByVal _strName As String, ByVal _strStatus As String, ByVal _strTriggersDescription As String) As Object
        Try
            Dim INTRecordCount As Integer
            Dim objConnection As SqlClient.SqlConnection
            Dim objCommand As SqlClient.SqlCommand
            Dim ReturnValue As SqlClient.SqlParameter


            objConnection = New SqlClient.SqlConnection(My.Settings.ConnectionStringLocalDB)
            ' Both Using blocks dispose of the command and the connection when they exit,
            ' including when ExecuteNonQuery throws into the Catch below.
            Using (objConnection)
                objCommand = New SqlClient.SqlCommand
                Using (objCommand)
                    objCommand.CommandText = "sp_Insert_Schedule"
                    objCommand.CommandType = CommandType.StoredProcedure

                    objCommand.Connection = objConnection

                    objCommand.Parameters.AddWithValue("Name", _strName)
                    objCommand.Parameters.AddWithValue("Status", _strStatus)
                    objCommand.Parameters.AddWithValue("TriggersDescription", _strTriggersDescription)

                    ' A ReturnValue-direction parameter receives the procedure's RETURN value,
                    ' which can be read only after ExecuteNonQuery completes.
                    ReturnValue = New SqlClient.SqlParameter("ReturnValue", SqlDbType.Int)
                    ReturnValue.Direction = ParameterDirection.ReturnValue
                    objCommand.Parameters.Add(ReturnValue)

                    objCommand.Connection.Open()

                    objCommand.ExecuteNonQuery()

                    INTRecordCount = Convert.ToInt32(ReturnValue.Value)

                    If INTRecordCount = 0 Then
                        MsgBox(INTRecordCount)
                    End If
                End Using
            End Using
            Return INTRecordCount
        Catch ex As Exception
            ' On an exception the function returns Nothing, which becomes 0 in the caller's
            ' Integer, and the caller saves nothing.
            MsgBox("CreateCommand_Sproc_New_Schedule_Row " & vbCr & ex.Message)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Opens a fresh connection for each call and runs one statement with the given parameters.
    ''' Each SqlParameter can belong to only one command's collection, so callers build new
    ''' parameter objects for every call. Errors are shown in a message box and swallowed.
    ''' </summary>
    Private Sub ExecuteParameterizedCommand(ByVal _strSQL As String, ByVal _strConnectionString As String, ByVal ParamArray _parameters() As SqlClient.SqlParameter)
        Try
            Using objConnection As New SqlClient.SqlConnection(_strConnectionString)
                Using objCommand As New SqlClient.SqlCommand(_strSQL, objConnection)
                    objCommand.Parameters.AddRange(_parameters)
                    objConnection.Open()
                    objCommand.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MsgBox("ExecuteParameterizedCommand " & vbCr & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the dialog without writing anything to the database.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
