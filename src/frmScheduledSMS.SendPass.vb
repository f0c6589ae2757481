' Runs the scheduled SMS reminders held in the dgReminders grid and saves edits to them.
' LoopThruGridView walks every grid row, skips rows that are switched off or not yet due, and
' moves each due row's NextRunTime on, either by a fixed number of minutes or to the next hour in
' its CoveredHours list. It then either queues the stored text or the text built by a command (W,
' CODINGCOUNT, FLEETCOUNT, DEADSIGNAL) through SaveToMessagesTable, and writes a pipe-separated
' log line through AddRow2Grid. The schedule changes stay in the grid cells; UpdateReminder writes
' only the current row back to ScheduledSMS in the local database, after btnSaveReminder_Click has
' copied the text boxes into the grid. The command functions query the main database and put names
' into SQL with single quotes doubled.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Globalization, System.Text, qlib
Imports qlib.FDB

Partial Public Class frmScheduledSMS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every saved value is read from the current grid row, not from the text boxes, so edits only
    ''' reach the database if Data_TextToGrid has already copied them into the grid.
    ''' </summary>
    Private Sub UpdateReminder()


        If dgReminders.CurrentRow Is Nothing Then Exit Sub

        ' The save only goes ahead when the selected grid row is the record shown in txtID; a
        ' non-numeric txtID makes CInt throw here.
        If dgReminders.CurrentRow.Cells("id").Value <> CInt(txtID.Text) Then Exit Sub

        ' Only the text box is checked for emptiness; the MessageToSend value saved below comes
        ' from the grid cell.
        If txtMessageCommandToSend.Text.Length = 0 Then
            MsgBox("Message is empty")
            Exit Sub

        End If


        Dim strExec As String
        Dim intSwitch As Integer

        strExec = " UPDATE ScheduledSMS SET      "
        strExec += "   LastRunTime = @LastRunTime "
        strExec += " , NextRunTime = @NextRunTime "
        strExec += " , Increment_in_Minutes = @Increment_in_Minutes "
        ' A null Switch is saved as 0, and any value that converts to True is saved as 1, so the
        ' column only ever receives 0 or 1 from here.
        If IsDBNull(dgReminders.CurrentRow.Cells("Switch").Value) Then
            intSwitch = 0
        Else
            intSwitch = IIf(dgReminders.CurrentRow.Cells("Switch").Value, 1, 0)
        End If
        strExec += " , Switch = @Switch "

        strExec += "  , SMSType = @SMSType "
        strExec += " , Command = @Command "
        strExec += " , CoveredHours = @CoveredHours "
        strExec += " , MessageToSend = @MessageToSend "
        strExec += " , PhoneNumber = @PhoneNumber "
        strExec += " , SenderModem = @SenderModem "
        strExec += " , SendMinute = @SendMinute "
        strExec += "   WHERE ID = @ID "

        Using Conn As New SqlConnection(My.Settings.ConnectionStringLocalDB)
            Using Cmd As New SqlCommand(strExec, Conn)
                ' The run times are sent as text; Convert.ToString turns a DBNull cell into an
                ' empty string.
                Cmd.Parameters.AddWithValue("@LastRunTime", Convert.ToString(dgReminders.CurrentRow.Cells("LastRunTime").Value))
                Cmd.Parameters.AddWithValue("@NextRunTime", Convert.ToString(dgReminders.CurrentRow.Cells("NextRunTime").Value))
                Cmd.Parameters.AddWithValue("@Increment_in_Minutes", dgReminders.CurrentRow.Cells("Increment_in_Minutes").Value)
                Cmd.Parameters.AddWithValue("@Switch", intSwitch)
                Cmd.Parameters.AddWithValue("@SMSType", Convert.ToString(dgReminders.CurrentRow.Cells("SMSType").Value))
                Cmd.Parameters.AddWithValue("@Command", dgReminders.CurrentRow.Cells("Command").Value.ToString)
                Cmd.Parameters.AddWithValue("@CoveredHours", dgReminders.CurrentRow.Cells("CoveredHours").Value.ToString)
                Cmd.Parameters.AddWithValue("@MessageToSend", dgReminders.CurrentRow.Cells("MessageToSend").Value.ToString)
                Cmd.Parameters.AddWithValue("@PhoneNumber", dgReminders.CurrentRow.Cells("PhoneNumber").Value.ToString)
                Cmd.Parameters.AddWithValue("@SenderModem", dgReminders.CurrentRow.Cells("SenderModem").Value.ToString)
                Cmd.Parameters.AddWithValue("@SendMinute", dgReminders.CurrentRow.Cells("SendMinute").Value.ToString)
                Cmd.Parameters.AddWithValue("@ID", dgReminders.CurrentRow.Cells("id").Value)
                Conn.Open()
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Data_TextToGrid must run before UpdateReminder, because UpdateReminder reads the grid, not
    ''' the form fields.
    ''' </summary>
    Private Sub btnSaveReminder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveReminder.Click
        If logTextFormChanged Then
            logTextFormChanged = False
        End If
        Data_TextToGrid()
        UpdateReminder()

    End Sub
    ''' <summary>
    ''' Processes the due reminders in one pass. It changes LastRuntime, NextRunTime, Switch and
    ''' MessageToSend in the grid cells and does not call UpdateReminder itself.
    ''' </summary>
    Private Sub LoopThruGridView()
        Try
            Dim intCtr As Integer
            ' When the split count of the log exceeds nudTextLogs.Value, the whole log is cleared
            ' rather than trimmed.
            If txtLogs.Text.Split(Environment.NewLine).Length > nudTextLogs.Value Then
                txtLogs.Text = ""
            End If
            ' A grid with no current row is not processed at all, even though the loop below walks
            ' every row.
            If dgReminders.CurrentRow Is Nothing Then Exit Sub
            Dim s As String
            For Each row As DataGridViewRow In dgReminders.Rows
                ' intCtr is reused below as the hour counter, so this row count is overwritten for
                ' rows with covered hours.
                intCtr += 1
                txtLogs.Text = txtLogs.Text & row.Cells("ID").Value.ToString & " " & row.Cells("UserName").Value.ToString & " " & Now.ToString("hh:mm") & Environment.NewLine
                ' A null Switch is written back into the grid as 0, so the row is treated as
                ' deactivated from now on.
                If IsDBNull(row.Cells("Switch").Value) Then row.Cells("Switch").Value = 0

                If row.Cells("Switch").Value = 0 Then
                    txtLogs.Text = txtLogs.Text & row.Cells("ID").Value.ToString & " " & row.Cells("UserName").Value.ToString & " Deactivated " & Environment.NewLine
                    Continue For
                End If

                If CDate(row.Cells("NextRunTime").Value.ToString) > Now Then
                    Continue For
                End If

                ' LastRuntime takes the old NextRunTime before NextRunTime is moved on.
                If CDate(row.Cells("NextRunTime").Value) < Now Then
                    row.Cells("LastRuntime").Value = row.Cells("NextRunTime").Value
                    ' An increment of 0 means the row is scheduled by its CoveredHours list. Any
                    ' other value schedules the next run that many minutes from now, not from the
                    ' old NextRunTime, so missed runs are not repeated.
                    If row.Cells("Increment_in_Minutes").Value = 0 Then
                        ' An empty CoveredHours switches the row off and ends the whole pass with
                        ' Exit Sub, so the rows after it wait for the next pass.
                        If row.Cells("CoveredHours").Value.ToString.Length = 0 Then
                            row.Cells("Switch").Value = 0

                            s = row.Cells("UserName").Value + "|" + row.Cells("PhoneNumber").Value

                            s = s & "| " & Now.ToLongTimeString
                            s = s & "|CoveredHours null |" & Now.ToString("yyyyMMddHHmmss")
                            Me.AddRow2Grid(s.Split("|"))
                            txtLogs.Text = txtLogs.Text & row.Cells("ID").Value.ToString & " " & row.Cells("UserName").Value.ToString & " CoveredHours null  " & Now.ToString("hh:mm") & Environment.NewLine
                            Exit Sub

                        End If
                        Dim strStartHour As String
                        ' strStartHour is the coming hour, for example "14" at 13:40.
                        If Now.Hour + 1 > 24 Then
                            strStartHour = "1"
                        Else

                            strStartHour = (Now.Hour + 1).ToString()
                        End If

                        ' CoveredHours is matched as ",h,", so the list needs commas at both ends,
                        ' for example ",8,14,20,". At 13:40 "14" is found, and with SendMinute 5
                        ' the next run becomes today's date followed by "14:05".
                        If row.Cells("CoveredHours").Value.ToString.Contains("," & strStartHour & ",") Then
                            ' SendMinute is padded to two digits, so 5 becomes "05". The hour is
                            ' not padded. The hours are added to the date, so hour 24 at 23:xx is
                            ' midnight, 0 o'clock of the next day.
                            row.Cells("NextRunTime").Value = DateAdd(DateInterval.Hour, CInt(strStartHour), Today).ToString("yyyy-MM-dd H") & ":" & Strings.Right("0" & row.Cells("SendMinute").Value.ToString, 2)
                        Else
                            ' Finds the first covered hour from the coming hour up to 24. With
                            ' ",8,20," at 13:40 it stops at 20; with only ",8," no hour matches
                            ' and the loop leaves intCtr at 25.
                            For intCtr = strStartHour To 24
                                If row.Cells("CoveredHours").Value.ToString.Contains("," & intCtr.ToString & ",") Then
                                    Exit For
                                End If
                            Next intCtr
                            ' The test catches both a failed search (25) and a match at 24. In
                            ' both cases the search starts again from hour 1 of the next day, so
                            ' ",8," at 13:40 gives tomorrow's date with hour 8.
                            If intCtr >= 24 Then
                                intCtr = 0
                                For intCtr = 1 To 24
                                    If row.Cells("CoveredHours").Value.ToString.Contains("," & intCtr.ToString & ",") Then
                                        Exit For
                                    End If
                                Next intCtr

                                ' The hour is added to the next day's date, so 24, or 25 when no hour
                                ' from 1 to 24 is covered, runs on into the day after.
                                row.Cells("NextRunTime").Value = DateAdd(DateInterval.Hour, intCtr, DateAdd(DateInterval.Day, 1, Today)).ToString("yyyy-MM-dd H") & ":" & Strings.Right("0" & row.Cells("SendMinute").Value.ToString, 2)

                            Else

                                ' A covered hour later today is written as today's date text with
                                ' the unpadded hour, for example "yyyy-MM-dd 20:05".
                                row.Cells("NextRunTime").Value = Now.ToString("yyyy-MM-dd ") & intCtr.ToString & ":" & Strings.Right("0" & row.Cells("SendMinute").Value.ToString, 2)
                            End If
                        End If
                    Else

                        ' Unlike the covered-hour branches, this stores a DateTime value rather
                        ' than a formatted string.
                        row.Cells("NextRunTime").Value = DateAdd(DateInterval.Minute, row.Cells("Increment_in_Minutes").Value, Now)
                    End If

                    ' The log line has five pipe-separated fields: user, phone, time, message and
                    ' a yyyyMMddHHmmss stamp. AddRow2Grid receives them as an array after the
                    ' split.
                    s = row.Cells("UserName").Value + "|" + row.Cells("PhoneNumber").Value
                    s = s & "| " & Now.ToLongTimeString
                    s = s & "|" & row.Cells("MessagetoSend").Value & "|" & Now.ToString("yyyyMMddHHmmss")

                    ' Only the exact text "MESSAGE" sends the stored text as it is. Every other
                    ' type builds its text from the Command cell.
                    If row.Cells("SMSType").Value = "MESSAGE" Then

                        Me.SaveToMessagesTable(row.Cells("PhoneNumber").Value, row.Cells("MessageToSend").Value, row.Cells("SenderModem").Value, row.Cells("Phone_Network").Value)
                    Else
                        ' Without a numeric Phone_network nothing is queued for command rows. The
                        ' error text replaces MessageToSend in the grid and is logged together
                        ' with the new NextRuntime.
                        If Not IsNumeric(row.Cells("Phone_network").Value) Then
                            lblSystemMessage.Text = row.Cells("Command").Value.ToString & "- Message not send - Phone Network not set for " & row.Cells("PhoneNumber").Value.ToString
                            row.Cells("MessageToSend").Value = lblSystemMessage.Text
                            s = row.Cells("UserName").Value + "|" + row.Cells("PhoneNumber").Value
                            s = s & "| " & Now.ToLongTimeString
                            s = s & "|" & row.Cells("MessagetoSend").Value.ToString & "NextRuntime:" & row.Cells("NextRuntime").Value.ToString & "|" & Now.ToString("yyyyMMddHHmmss")

                        ElseIf Not IsDBNull(row.Cells("Command").Value) Then
                            ' The command is split on single spaces. The first token picks the
                            ' action and the rest are positional arguments, as in "DEADSIGNAL
                            ' owner model 6". Too few tokens cause an index error, which ends the
                            ' pass through the Catch below.
                            Dim strSource As String() = Split(row.Cells("Command").Value, " ")
                            Select Case strSource(0).ToUpper

                                Case "W"

                                    row.Cells("MessageToSend").Value = Where(strSource(1))

                                Case "CODINGCOUNT"
                                    row.Cells("MessageToSend").Value = CodingCount(strSource(1), strSource(2), "MESSAGE")

                                Case "FLEETCOUNT"

                                    row.Cells("MessageToSend").Value = FleetCount(strSource(1), strSource(2), "MESSAGE")

                                Case "DEADSIGNAL"
                                    row.Cells("MessageToSend").Value = DeadSignal(strSource(1), strSource(2), strSource(3), "MESSAGE")

                                ' An unknown command leaves MessageToSend as it was, so a
                                ' non-empty stored text is still queued below.
                                Case Else

                            End Select
                            ' An empty result queues nothing, and the cell is set to "<COMMAND>
                            ' not send" so the log shows it.
                            If row.Cells("MessageToSend").Value <> "" Then
                                txtLogs.Text = txtLogs.Text & row.Cells("ID").Value.ToString & " " & row.Cells("UserName").Value.ToString & strSource(0).ToUpper & " Sent  " & Now.ToString("hh:mm") & Environment.NewLine
                                Me.SaveToMessagesTable(row.Cells("PhoneNumber").Value, row.Cells("MessageToSend").Value, row.Cells("SenderModem").Value, row.Cells("Phone_Network").Value)

                            Else
                                row.Cells("MessageToSend").Value = strSource(0).ToUpper & " not send "
                            End If
                            s = row.Cells("UserName").Value + "|" + row.Cells("PhoneNumber").Value
                            s = s & "| " & Now.ToLongTimeString
                            s = s & "|" & row.Cells("MessagetoSend").Value & "|" & Now.ToString("yyyyMMddHHmmss")
                        End If
                    End If
                    ' Every due row that reaches this point adds a log row, whether or not a
                    ' message was queued.
                    Me.AddRow2Grid(s.Split("|"))
                End If
            Next
        Catch ex As Exception
            ' An exception on any row leaves the loop, so the rows after it are not processed in
            ' this pass.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Counts the owner's switched-on cars of one model whose last position is more than
    ''' _intHoursDead hours old, then lists them as "N DeadSignal: PLATE - age, ...". The count
    ''' query runs first and returns "" when it is zero; the list query reuses the same JOIN and
    ''' WHERE text.
    ''' </summary>
    Public Shared Function DeadSignal(ByVal _strOwner As String, ByVal _strModel As String, ByVal _intHoursDead As Integer, ByVal _strReturnType As String)
        Dim strWhereSQL As String = ""
        Dim strSQL As String
        Dim strResult As String
        Dim oCount
        Dim HeaderSQL = "    SELECT LASTKNOWNLATLONDATE, Duration = DATEDIFF(HOUR,LASTKNOWNLATLONDATE,GETDATE()) , PlateNumber FROM CARS    A  "

        strSQL = " SELECT COUNT(*) FROM CARS A "


        strWhereSQL += "  INNER JOIN GPSUSER B ON A.OWNERCODE = B.ID"
        ' The hour count is an Integer and is concatenated directly; the names below are quoted
        ' with single quotes doubled.
        strWhereSQL += "  WHERE DATEDIFF(HOUR,LASTKNOWNLATLONDATE,GETDATE()) >" & _intHoursDead.ToString
        strWhereSQL += "  AND USERNAME = '" & Replace(_strOwner, "'", "''") & "'"
        strWhereSQL += "  AND MODEL = '" & Replace(_strModel, "'", "''") & "'"
        strWhereSQL += "  AND SWITCH > 0 "

        strResult = ""
        strSQL += strWhereSQL
        oCount = qFunctions.GetScalar(strSQL, My.Settings.ConnectionString)
        If oCount = 0 Then Return ""
        HeaderSQL += strWhereSQL
        Try


            Using Conn As New SqlConnection(My.Settings.ConnectionString)
                Using Cmd As New SqlCommand(HeaderSQL, Conn)
                    Cmd.Connection.Open()
                    Using reader As SqlDataReader = Cmd.ExecuteReader()
                        strResult = oCount.ToString & " DeadSignal: "
                        While reader.Read
                            ' Duration is DATEDIFF in hours, which counts hour boundaries crossed,
                            ' and it repeats the WHERE filter on each row.
                            If reader("Duration") > _intHoursDead Then
                                Dim t_Age As String = CalculateAge(reader("LastKnownLatLonDate"), 0, 0, 1, 1, 0, 0)
                                ' Spaces are stripped from the age text so that each entry stays
                                ' short.
                                strResult += reader("PlateNumber") & " - " & t_Age.Replace(" ", "")
                                strResult += ", "
                            End If
                        End While
                    End Using
                End Using

            End Using
        Catch ex As SqlException
            ' On a SqlException the partial list is dropped, and the empty result is logged as
            ' "DEADSIGNAL not send".
            strResult = ""
            If ex.Message.Contains("network") Then
            End If
        End Try
        ' Any return type other than "MESSAGE" gets the list SQL text instead of the result. A
        ' message is cut to 255 characters, and a shorter list keeps its trailing ", ".
        If _strReturnType <> "MESSAGE" Then
            strResult = HeaderSQL
        Else
            strResult = Mid(strResult, 1, 255)
        End If
        Return strResult

    End Function

    ''' <summary>
    ''' Counts the owner's cars of one model that reported today within 1 km of their garage,
    ''' against all such cars that reported today. The message reads like "at 3PM Monday inside
    ''' Garage Fleet Count is 2 of 5".
    ''' </summary>
    Public Shared Function FleetCount(ByVal _strOwner As String, ByVal _strModel As String, ByVal _strReturnType As String)
        'HOW MANY %%% IN GARAGE
        Dim strSQL As String
        Dim strResult As String
        Dim oCount As Integer
        Dim oAll As Integer

        ' "Today" starts at midnight of this machine's date, compared as text against
        ' LastKnownLatLonDate.
        Dim dtToday As String = Now.ToString("yyyy-MM-dd")
        Dim strRadiusInKM As String
        strRadiusInKM = "1"
        strSQL = "  SELECT  COUNT(*) FROM ( "

        ' The distance is in km (miles times 1.60934), and a car counts as in the garage within
        ' strRadiusInKM, which is 1.
        strSQL += "   SELECT  1.60934 * ( 3956 * 2 *  "
        strSQL += "  SIN(SQRT( POWER(SIN(( GarageLatitude  - abs(LastknownLatitude)) * pi()/180 / 2),  2) + COS( GarageLatitude * pi()/180 )  "
        strSQL += "  * COS(abs(LastknownLatitude) *  pi()/180) * POWER(SIN(( GarageLongitude - LastknownLongitude) *  pi()/180 / 2), 2) ))  )"
        strSQL += "  AS distance,OwnerCode, PlateNumber,Model, LastKnownLatLonDate, GarageLatitude,GarageLongitude,LastKnownBarangay,LastKnownCity FROM Cars as   dest    "
        strSQL += "  ) AS TMP  "
        strSQL += "  INNER JOIN GPSUser B ON TMP.OwnerCode = B.ID"
        strSQL += "  WHERE TMP.LastKnownLatLonDate >= '" & dtToday & "' "

        ' The radius is compared in kilometres, so "1" means within 1 km of the garage
        ' coordinates.
        strSQL += "  AND  distance <=" & strRadiusInKM
        strSQL += "  AND Model = '" & Replace(_strModel, "'", "''") & "'"
        strSQL += "  AND B.UserName = '" & Replace(_strOwner, "'", "''") & "'"
        oCount = qFunctions.GetScalar(strSQL, My.Settings.ConnectionString)


        ' ----ALL cars---------------------------------------------
        strSQL = "  SELECT  count(*) FROM Cars TMP"
        ' The same owner, model and date filters without the distance test, so oAll counts a
        ' superset of the cars counted in oCount.
        strSQL += "  INNER JOIN GPSUser B ON TMP.OwnerCode = B.ID"
        strSQL += "  WHERE TMP.LastKnownLatLonDate >= '" & dtToday & "' "

        strSQL += "  AND Model = '" & Replace(_strModel, "'", "''") & "'"
        strSQL += "  AND B.UserName = '" & Replace(_strOwner, "'", "''") & "'"
        oAll = qFunctions.GetScalar(strSQL, My.Settings.ConnectionString)


        ' Any return type other than "MESSAGE" returns the all-cars SQL, not the distance query.
        If _strReturnType <> "MESSAGE" Then
            strResult = strSQL
        Else
            strResult = "at " & Now.ToString("htt ") & Now.DayOfWeek.ToString & " inside Garage Fleet Count is " & oCount.ToString & " of " & oAll.ToString

        End If

        Return strResult

    End Function

    ''' <summary>
    ''' Builds a one-line location report for one plate: street, barangay and city, the nearest
    ''' landmark within 1000 m, speed, time, and door and engine state. Each car is paired with
    ''' every LandMark row (ON 1=1), and the distance is computed in metres for each pair.
    ''' </summary>
    Private Function Where(ByVal _strPlateNumber As String)
        Dim strResult As String

        Dim strSQL As String
        If _strPlateNumber.Length = 0 Then Return ""

        strSQL = "    SELECT top 1 Location = Location + Near + Speed + Sensors +  ' CARID=' + CAST(ID AS VARCHAR) +  ' LASTKNOWNID=' + CAST(LastknownID AS VARCHAR) +'|' +  FORMAT(gpstime, 'yyyy-MM-dd HH:mm:ss')  FROM ("
        strSQL += " SELECT id,LastknownID, PlateNumber ,Distance, Location, "
        ' A landmark is only named when the distance is between 0 and 1000 m. An exact 0 gets no
        ' landmark text.
        strSQL += " Near = CASE WHEN Distance < 1000 AND Distance > 0 then ', '+ Cast(Distance as varchar) + '-mtr near ' + LandMark  else ''"
        strSQL += "  end , Landmark, Speed,Sensors , gpstime FROM ("
        strSQL += "  SELECT id = A.id, " & _
                      " LastknownID =  A.LastKnownID, " & _
                      " PlateNumber, Location = PlateNumber + ' in ' " & _
                       "+  LastKnownStreet + ',' +LastKnownBarangay + ',' + LastKnownCity "
        strSQL += " , Distance = ROUND( 1000 * (( 3956 * 2 * ASIN(SQRT(" & _
                                        "                         POWER(SIN((   A.LastKnownLatitude   - abs(B.latitude)) * pi()/180 / 2), " & _
                                        "                         2) + COS(    A.LastKnownLatitude   * pi()/180 ) * COS(abs(B.latitude) * " & _
                                        "                         pi()/180) * POWER(SIN((   A.LastKnownLongitude     - B.longitude) * " & _
                                        "                         pi()/180 / 2), 2) ))" & _
                        "              " & vbTab & vbTab & "   )  * 1.60934 ) ,0) "
        strSQL += " , LandMark = LongName "
        strSQL += " , Speed = ' @' + CAST(lastknownSpeed AS VARCHAR) + 'kph -- As of '  + FORMAT(LastKnownLatLonDate, 'MMM d, yyyy h:mmtt') "
        strSQL += " , Sensors=' DOOR' + FORMAT(LastKnownDoor,'0') + ' ENGINE' + FORMAT(LastKnownAcc,'0') "
        strSQL += " , gpsTime = LastKnownLatLonDate"
        strSQL += " FROM Cars A"
        strSQL += " INNER JOIN LandMark B ON 1=1"
        strSQL += " " & vbTab & vbTab & vbTab & "   ) AS TMP  ) AS TMP2"

        strSQL += " WHERE  PlateNumber = '" & Replace(_strPlateNumber.Trim, "'", "''") & "'"
        ' Position times later than the database server's clock are excluded.
        strSQL += "  AND GPSTIME < GETDATE() "
        ' All rows of one car share its gpstime, so the second sort key makes the nearest landmark
        ' the top row, for example 350 m before 800 m.
        strSQL += " ORDER BY GPSTIME DESC, Distance ;"

        strResult = Convert.ToString(qFunctions.GetScalar(strSQL, My.Settings.ConnectionString))

        ' No car with this plate, or a null location column, gives no row or NULL, so there is no
        ' "|" and the empty result is logged as "W not send".
        If InStr(strResult, "|") = 0 Then Return ""

        ' Keeps the text before "|", dropping the formatted timestamp that was only there for the
        ' sort and the check above.
        strResult = Mid(strResult, 1, InStr(strResult, "|") - 1)

        ' DOOR1 becomes a new line reading " door is open", and DOOR0 is removed. ENGINE1 becomes
        ' a line break, and ENGINE0 becomes " Engine is OFF ".
        If InStr(strResult, "DOOR1") > 0 Then
            strResult = strResult.Replace("DOOR1", Environment.NewLine & " door is open")
        Else
            strResult = strResult.Replace("DOOR0", "")
        End If

        If InStr(strResult, "ENGINE1") > 0 Then
            strResult = strResult.Replace("ENGINE1", Environment.NewLine & " ")
        Else
            strResult = strResult.Replace("ENGINE0", " Engine is OFF ")
        End If


        ' Cuts the text at "CARID=", which removes the CARID and LASTKNOWNID tags from the
        ' message.
        strResult = Mid(strResult, 1, InStr(strResult, "CARID=") - 1)

        Return strResult

    End Function


End Class
