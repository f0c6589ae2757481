' Runs a form that lists scheduled SMS reminders from the local database and lets the user add,
' edit, switch on or off and delete them, while a timer checks them on a schedule. Load sets
' Timer1's period from nudMinutes, fills the reminder grid and copies its current row into the
' edit controls. Each Timer1 tick hands off to LoopThruGridView when a row is current.
' Data_gridToText and Data_TextToGrid keep the grid and edit controls in step through
' dgReminders.CurrentRow, and covered hours pass between 24 checkboxes and a comma-delimited
' string such as ",1,5,24,". Reminders and users use ConnectionStringLocalDB, while
' SaveToMessagesTable writes through ConnectionString.
Imports qlib.QClass

Partial Public Class frmScheduledSMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared helper instance used for every database call on this form, through CreateCommand for
    ''' statements and getDataGridRows for grid data sources.
    ''' </summary>
    Shared qFunctions As New qlib.QClass
 
    Private Sub frmScheduledSMS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' nudMinutes is in minutes and Interval is in milliseconds, so 5 minutes gives 5 * 60000 =
        ' 300000 ms between ticks. The value is read once here, so later changes to nudMinutes do
        ' not alter the timer period.
        Timer1.Interval = nudMinutes.Value * 60000
        Timer1.Start()
        Timer2.Start()
        ' Refresh_dgReminder must run before Data_gridToText so there is a current row to copy
        ' into the edit controls; with an empty grid the copy simply does nothing.
        Refresh_dgReminder()
        Data_gridToText()
        ' Builds the dgLogs columns. It runs only here, once per form load, so the columns are not
        ' added twice.
        CreateNewDataGrid()
        OverwriteLocalDBCarsTable()
        OverwriteLocalDBGPSUserTable()
        ' Shows today's day and abbreviated month, taken once at load and not updated afterwards.
        Label27.Text = Now.ToString("dd-MMM")
    End Sub

    ''' <summary>
    ''' Fires every nudMinutes minutes, as set at load. Label1 therefore shows the time of the last
    ''' check, not a running clock.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Label1.Text = Now.ToLongTimeString
        ' When the grid has no rows there is no current row, so the reminder loop is skipped for
        ' this tick.
        If dgReminders.CurrentRow Is Nothing Then Exit Sub

        LoopThruGridView()
    End Sub

    ''' <summary>
    ''' Adds one row to Messages on the ConnectionString database, not the local one. The send time
    ''' is GETDATE() on that server, and status is left NULL.
    ''' </summary>
    Private Sub SaveToMessagesTable(ByVal _strPhoneNumber As String, ByVal _strBody As String, ByVal _strSenderModem As String, ByVal _intPhone_Network As Integer)
        Dim strSQL As String
        Try

            strSQL = " INSERT INTO Messages (sysCreator,DirectionID,SendReceiveDateTime,PhoneNumber,Body,[status],ReceivedBy,Phone_Network)"
            ' Single quotes are doubled in the text values so they stay inside their SQL string
            ' literals. Phone_Network is an Integer and goes in without quotes.
            strSQL &= " VALUES (1051,2,GETDATE(),'" & _strPhoneNumber.Replace("'", "''") & "','" & _strBody.Replace("'", "''") & "'"
            strSQL &= ",NULL,'" & _strSenderModem.Replace("'", "''") & "'," & _intPhone_Network.ToString & " )"

            qFunctions.CreateCommand(strSQL, My.Settings.ConnectionString)

        Catch ex As SqlClient.SqlException
            If ex.Message.Contains("") Then MsgBox("SaveToMessagesTable" & vbCr & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the reminder grid from the local database. The LEFT OUTER JOIN keeps reminders that
    ''' have no matching GPSUser, in which case UserName and Phone_Network come back NULL.
    ''' </summary>
    Private Sub Refresh_dgReminder()
        Dim strSQL As String

        strSQL = " SELECT A.ID,  A.Switch, B.UserName, A.Command,A.LastRuntime, A.NextRuntime, A.SendMinute , B.Phone_Network "
        strSQL &= " ,A.Increment_in_Minutes, A.SenderModem, A.SMSType, A.CoveredHours, A.PhoneNumber, A.MessageToSend "
        strSQL &= " FROM ScheduledSMS A "
        strSQL &= "  LEFT OUTER JOIN GPSUser B ON A.GPSUser_ID = B.ID "

        ' Select Case True picks the first checked radio button. The windows are 1, 7, 30 and 364
        ' days ahead of now, and past NextRuntime values are always excluded.
        Select Case True
            Case rdoToday.Checked
                strSQL &= " WHERE NextRuntime > = GETDATE() AND NextRuntime <= DATEADD(DAY,1,GETDATE()) "
            Case rdoWeek.Checked
                strSQL &= " WHERE NextRuntime > = GETDATE() AND NextRuntime <= DATEADD(DAY,7,GETDATE()) "
            Case rdoMonth.Checked
                strSQL &= " WHERE NextRuntime > = GETDATE() AND NextRuntime <= DATEADD(DAY,30,GETDATE()) "
            Case rdoYear.Checked
                strSQL &= " WHERE NextRuntime > = GETDATE() AND NextRuntime <= DATEADD(DAY,364,GETDATE()) "
            ' With no range radio button checked, no WHERE clause is added and every reminder is
            ' loaded.
            Case Else

        End Select

        dgReminders.DataSource = qFunctions.getDataGridRows(strSQL, My.Settings.ConnectionStringLocalDB)

        ' Resyncs the edit controls and covered-hour checkboxes with whatever row became current
        ' after the rebind.
        dgReminders_Click(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Loads users for the add tab. Each phone's network is found by matching its first six
    ''' characters to '+63' plus a prefix: "+639171234567" gives "+63917", which matches the prefix
    ''' "917".
    ''' </summary>
    Private Sub refresh_dgUser()
        Dim strSQL As String
        strSQL = " SELECT A.id,UserName,PhoneNumber,Detected=B.PhoneNetwork FROM GPSUser A "
        strSQL &= " LEFT OUTER JOIN libPhoneNetwork B ON  LEFT(A.PhoneNumber,6) = '+63'+B.PhonePrefix "
        ' An empty filter box lists all users. Otherwise the filter is a substring match on
        ' UserName.
        If txtUserFilter.Text.Length > 0 Then strSQL &= " WHERE UserName LIKE '%" & txtUserFilter.Text.Replace("'", "''") & "%' "

        dgUser.DataSource = qFunctions.getDataGridRows(strSQL, My.Settings.ConnectionStringLocalDB)
    End Sub


    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ' Before switching tabs, the current row is copied into the edit controls and
        ' UpdateReminder is called, whichever tab is chosen.
        Data_gridToText()
        UpdateReminder()
        Select Case TabControl1.SelectedIndex
            Case 0
                Refresh_dgReminder()
            Case 1
                refresh_dgUser()
                ' Going to the add tab hides the confirmation and shows btnAdd again, which
                ' btnAdd_Click hid after its last insert.
                lblReminderAdded.Visible = False
                btnAdd.Visible = True
            ' Tab index 2 has no case, so selecting it only does the common steps above.
            Case 3
                txtLocalDB.Text = My.Settings.ConnectionStringLocalDB
                txtServerDB.Text = My.Settings.ConnectionString
        End Select
    End Sub

    ''' <summary>
    ''' Copies the clicked user into the add fields. btnAdd_Click later parses txtUserIDToAdd as a
    ''' Long, so the ID cell must hold a whole number.
    ''' </summary>
    Private Sub dgUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgUser.Click
        If dgUser.CurrentRow Is Nothing Then Exit Sub
        txtPhoneNumberToAdd.Text = dgUser.CurrentRow.Cells("PhoneNumber").Value
        txtUserToAdd.Text = dgUser.CurrentRow.Cells("UserName").Value
        txtUserIDToAdd.Text = dgUser.CurrentRow.Cells("ID").Value
    End Sub

    ''' <summary>
    ''' Inserts a new, switched-on reminder into the local ScheduledSMS table. It returns without a
    ''' message if the phone number or message is empty or the user ID is not a whole number.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If txtPhoneNumberToAdd.Text.Length = 0 Then Exit Sub
        If txtMessage.Text.Length = 0 Then Exit Sub

        Dim lngUserID As Long
        If Not Long.TryParse(txtUserIDToAdd.Text.Trim, lngUserID) Then Exit Sub

        Dim strSMSType As String
        If rdoTypeCommand.Checked Then
            strSMSType = "COMMAND"
        Else
            strSMSType = "MESSAGE"
        End If

        Dim strSQL As String
        strSQL = " INSERT INTO ScheduledSMS (GPSUser_ID, PhoneNumber, MessageToSend, LastRunTime,NextRunTime "
        strSQL &= " , Increment_in_Minutes,SenderModem,SMSType,Command, Switch) "
        strSQL &= " VALUES (" & lngUserID.ToString(Globalization.CultureInfo.InvariantCulture) & ", '" & txtPhoneNumberToAdd.Text.Replace("'", "''") & "' "
        strSQL &= " , '" & txtMessage.Text.Replace("'", "''") & "', NULL,"
        ' A zero interval means a one-off reminder, so NextRunTime comes from the typed text in
        ' txtDateNextRuntime. Otherwise it is now plus the interval: with 15 minutes at 10:00:00
        ' it becomes 10:15:00 the same day.
        If nudMinutes.Value = 0 Then
            strSQL &= "'" & txtDateNextRuntime.Text.Replace("'", "''") & "' "
        Else
            strSQL &= "' " & DateAdd(DateInterval.Minute, nudMinutes.Value, Now).ToString("yyyy-MM-dd HH:mm:ss") & "' "
        End If
        ' The same nudMinutes value is stored as Increment_in_Minutes.
        strSQL &= " , " & nudMinutes.Value.ToString
        strSQL &= " , '" & txtSenderModem.Text.Replace("'", "''") & "' "
        strSQL &= " , '" & strSMSType & "' "

        ' For a command reminder the text is stored in both MessageToSend and Command. For a
        ' message reminder, Command gets a single space.
        If rdoTypeCommand.Checked Then
            strSQL &= " , '" & txtMessage.Text.Replace("'", "''") & "' "
        Else
            strSQL &= " , ' ' "
        End If

        ' Switch = 1, so new reminders start active; LastRunTime was set to NULL above because the
        ' reminder has not run yet.
        strSQL &= " , 1 "
        strSQL &= ")"

        qFunctions.CreateCommand(strSQL, My.Settings.ConnectionStringLocalDB)
        ' Hiding btnAdd stops the same reminder from being inserted twice; it comes back when the
        ' add tab is clicked again.
        lblReminderAdded.Visible = True
        btnAdd.Visible = False

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim strSQL As String
        ' A reminder row must be selected; with none, nothing is deleted. The ID goes straight
        ' from the grid cell into the statement.
        If dgReminders.CurrentRow Is Nothing Then Exit Sub
        strSQL = " DELETE ScheduledSMS WHERE ID=" & dgReminders.CurrentRow.Cells("id").Value.ToString
        qFunctions.CreateCommand(strSQL, My.Settings.ConnectionStringLocalDB)
        ' Rebinding removes the deleted row from view and resyncs the edit controls with the new
        ' current row.
        Refresh_dgReminder()
    End Sub

    Private Sub CreateNewDataGrid()
        'CREATE NEW DATAGRID
        dgLogs.Columns.Add("User", "User")
        ' These are unbound text columns, so rows are added to dgLogs directly rather than through
        ' a data source.
        dgLogs.Columns.Add("PhoneNumber", "PhoneNumber")
        dgLogs.Columns.Add("Time", "Time")
        dgLogs.Columns.Add("Message", "Message")
        dgLogs.Columns.Add("Sort", "Sort")
        dgLogs.Columns("Sort").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Timer2 keeps its designer interval and drives the live clock in Label4, separately from
        ' the reminder checks on Timer1.
        Label4.Text = Now.ToLongTimeString
    End Sub

    Private Sub nudMinutesToSend_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMinutesToSend.ValueChanged
        ' Writes the interval straight into the current grid row. Data_gridToText also sets this
        ' control, which fires this handler and writes the same value back.
        If dgReminders.CurrentRow Is Nothing Then Exit Sub
        dgReminders.CurrentRow.Cells("Increment_in_Minutes").Value = nudMinutesToSend.Value
    End Sub

    Private Sub dgReminders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgReminders.Click
        ' Copies the row into the edit controls first, so txtID holds the current row's id before
        ' the comparison below.
        Data_gridToText()
        If dgReminders.CurrentRow Is Nothing Then Exit Sub
        ' Continues only when the text boxes and the grid agree on the same reminder, so the
        ' checkboxes are never loaded from a different row.
        If dgReminders.CurrentRow.Cells("id").Value <> CInt(txtID.Text) Then Exit Sub

        fillCoveredHoursCheckboxes()

        ' Rebuilds the text from the boxes just set, so txtCoveredHours has the same form as the
        ' stored value.
        txtCoveredHours.Text = ConcatenateCoveredHours()

    End Sub

    ''' <summary>
    ''' Checks box N when the row's CoveredHours string contains ",N,". Searching with both commas
    ''' keeps hour 1 from matching inside ",13,". A DBNull cell becomes an empty string, so every
    ''' box is cleared.
    ''' </summary>
    Private Sub fillCoveredHoursCheckboxes()
        For counter As Integer = 1 To 24
            Select Case counter
                Case 1
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk1.Checked = True Else chk1.Checked = False
                Case 2
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk2.Checked = True Else chk2.Checked = False
                Case 3
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk3.Checked = True Else chk3.Checked = False
                Case 4
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk4.Checked = True Else chk4.Checked = False
                Case 5
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk5.Checked = True Else chk5.Checked = False
                Case 6
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk6.Checked = True Else chk6.Checked = False
                Case 7
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk7.Checked = True Else chk7.Checked = False
                Case 8
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk8.Checked = True Else chk8.Checked = False
                Case 9
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk9.Checked = True Else chk9.Checked = False
                Case 10
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk10.Checked = True Else chk10.Checked = False
                Case 11
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk11.Checked = True Else chk11.Checked = False
                Case 12
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk12.Checked = True Else chk12.Checked = False
                Case 13
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk13.Checked = True Else chk13.Checked = False
                Case 14
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk14.Checked = True Else chk14.Checked = False
                Case 15
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk15.Checked = True Else chk15.Checked = False
                Case 16
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk16.Checked = True Else chk16.Checked = False
                Case 17
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk17.Checked = True Else chk17.Checked = False
                Case 18
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk18.Checked = True Else chk18.Checked = False
                Case 19
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk19.Checked = True Else chk19.Checked = False
                Case 20
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk20.Checked = True Else chk20.Checked = False
                Case 21
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk21.Checked = True Else chk21.Checked = False
                Case 22
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk22.Checked = True Else chk22.Checked = False
                Case 23
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk23.Checked = True Else chk23.Checked = False
                Case 24
                    If dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString.Contains("," & counter.ToString & ",") Then chk24.Checked = True Else chk24.Checked = False
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Adds ",N" for each checked box in order from 1 to 24, so checking 1, 5 and 24 gives
    ''' ",1,5,24" before the closing comma.
    ''' </summary>
    Private Function ConcatenateCoveredHours()
        Dim strCoveredHours As String = ""

        For counter As Integer = 1 To 24
            Select Case counter
                Case 1
                    If chk1.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 2
                    If chk2.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 3
                    If chk3.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 4
                    If chk4.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 5
                    If chk5.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 6
                    If chk6.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 7
                    If chk7.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 8
                    If chk8.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 9
                    If chk9.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 10
                    If chk10.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 11
                    If chk11.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 12
                    If chk12.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 13
                    If chk13.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 14
                    If chk14.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 15
                    If chk15.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 16
                    If chk16.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 17
                    If chk17.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 18
                    If chk18.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 19
                    If chk19.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 20
                    If chk20.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 21
                    If chk21.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 22
                    If chk22.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 23
                    If chk23.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

                Case 24
                    If chk24.Checked Then
                        strCoveredHours &= "," & counter.ToString
                    Else
                        strCoveredHours = strCoveredHours.Replace("," & counter.ToString, "")
                    End If

            End Select
        Next

        ' The trailing comma completes the ",N," form that fillCoveredHoursCheckboxes searches
        ' for. With no box checked the result stays empty, not ",".
        If strCoveredHours.Length > 0 Then strCoveredHours &= ","

        Return strCoveredHours
    End Function

    ''' <summary>
    ''' Writes the edit controls back into the current grid row, the reverse of Data_gridToText. It
    ''' returns at once when no row is current.
    ''' </summary>
    Private Sub Data_TextToGrid()


        If dgReminders.CurrentRow Is Nothing Then Exit Sub

        dgReminders.CurrentRow.Cells("PhoneNumber").Value = txtPhoneNumberToSend.Text
        dgReminders.CurrentRow.Cells("SenderModem").Value = txtModemToSend.Text
        dgReminders.CurrentRow.Cells("Phone_Network").Value = txtPhone_Network.Text
        dgReminders.CurrentRow.Cells("Increment_in_Minutes").Value = nudMinutesToSend.Value
        ' The same text box supplies both MessageToSend and, below, Command, so both cells end up
        ' equal whichever type is selected.
        dgReminders.CurrentRow.Cells("MessageToSend").Value = txtMessageCommandToSend.Text

        ' The type radio buttons are set from the cell here, not read from, so SMSType in the grid
        ' never changes. The match ignores case.
        If dgReminders.CurrentRow.Cells("SMSType").Value.ToString.ToUpper = "COMMAND" Then
            rdoTypeCommand_Edit.Checked = True
        Else
            rdoTypeMessage_Edit.Checked = True
        End If

        dgReminders.CurrentRow.Cells("Command").Value = txtMessageCommandToSend.Text
        
        dgReminders.CurrentRow.Cells("CoveredHours").Value = txtCoveredHours.Text

        ' Switch is stored as 1 or 0 from chkActivate.
        If chkActivate.Checked Then
            dgReminders.CurrentRow.Cells("Switch").Value = 1
        Else
            dgReminders.CurrentRow.Cells("Switch").Value = 0
        End If

        dgReminders.CurrentRow.Cells("SendMinute").Value = nudSendMinute.Value

    End Sub

    ''' <summary>
    ''' Copies the current grid row into the edit controls, including txtID, which dgReminders_Click
    ''' compares against. It returns at once when no row is current.
    ''' </summary>
    Private Sub Data_gridToText()
        If dgReminders.CurrentRow Is Nothing Then Exit Sub

        txtID.Text = dgReminders.CurrentRow.Cells("id").Value.ToString
        txtPhoneNumberToSend.Text = dgReminders.CurrentRow.Cells("PhoneNumber").Value.ToString
        txtModemToSend.Text = dgReminders.CurrentRow.Cells("SenderModem").Value.ToString
        ' A NULL network is reported in lblSystemMessage, and the text box then gets an empty
        ' string from DBNull.
        If IsDBNull(dgReminders.CurrentRow.Cells("Phone_Network").Value) Then
            lblSystemMessage.Text = txtPhoneNumberToSend.Text & " - PhoneNetwork is NULL"
        End If
        txtPhone_Network.Text = dgReminders.CurrentRow.Cells("Phone_Network").Value.ToString
        nudMinutesToSend.Value = CDec(dgReminders.CurrentRow.Cells("Increment_in_Minutes").Value.ToString)
        ' This match is exact and case-sensitive, unlike the one in Data_TextToGrid. Any value
        ' other than "MESSAGE", including NULL, is shown as a command and loads the Command
        ' column.
        If dgReminders.CurrentRow.Cells("SMSType").Value = "MESSAGE" Then
            rdoTypeMessage_Edit.Checked = True
            txtMessageCommandToSend.Text = dgReminders.CurrentRow.Cells("MessageToSend").Value.ToString
        Else
            rdoTypeCommand_Edit.Checked = True
            txtMessageCommandToSend.Text = dgReminders.CurrentRow.Cells("Command").Value.ToString
        End If
        ' A bit column reads as a Boolean whose ToString is "True", so only a true value checks
        ' chkActivate.
        If dgReminders.CurrentRow.Cells("Switch").Value.ToString = "True" Then chkActivate.Checked = True Else chkActivate.Checked = False

        ' A NULL SendMinute is written back into the grid cell as 0 before loading it. The value
        ' must fall within nudSendMinute's Minimum and Maximum, or setting Value throws
        ' ArgumentOutOfRangeException.
        If IsDBNull(dgReminders.CurrentRow.Cells("SendMinute").Value) Then dgReminders.CurrentRow.Cells("SendMinute").Value = 0
        nudSendMinute.Value = CDec(dgReminders.CurrentRow.Cells("SendMinute").Value)

    End Sub

    ''' <summary>
    ''' Reports grid data errors in message boxes. Context is a flags value, so a combined context
    ''' such as Parsing with Commit matches none of the equality tests below, and only the first box
    ''' appears.
    ''' </summary>
    Private Sub dgReminders_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgReminders.DataError
        Windows.Forms.MessageBox.Show("Error happened " & e.Context.ToString())

        If (e.Context = DataGridViewDataErrorContexts.Commit) Then
            Windows.Forms.MessageBox.Show("Commit error")
        End If
        If (e.Context = DataGridViewDataErrorContexts.CurrentCellChange) Then
            Windows.Forms.MessageBox.Show("Cell change")
        End If
        If (e.Context = DataGridViewDataErrorContexts.Parsing) Then
            Windows.Forms.MessageBox.Show("parsing error")
        End If
        If (e.Context = DataGridViewDataErrorContexts.LeaveControl) Then
            Windows.Forms.MessageBox.Show("leave control error")
        End If

        ' For a ConstraintException only, the row and cell are marked with error text and
        ' ThrowException is set to False, so no exception is raised for that error.
        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    ''' <summary>
    ''' Leaving the grid calls UpdateReminder, as switching tabs does, so edits are passed on
    ''' without an explicit save button.
    ''' </summary>
    Private Sub dgReminders_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgReminders.LostFocus
        UpdateReminder()
    End Sub
End Class
