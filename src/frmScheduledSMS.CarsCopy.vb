' Counts coding-day cars for one owner and model, keeps the log grid sorted and trimmed, handles
' several form events, and copies the Cars table from the main database into a local one.
' CodingCount runs two scalar queries against My.Settings.ConnectionString and turns them into a
' message or returns query text. AddRow2Grid hands each new log row to ArrangeGridRows, which
' sorts the grid and removes the oldest row. OverwriteLocalDBCarsTable drops and recreates the
' local table, reads every source row, and writes them back as one INSERT ... SELECT batch on
' ConnectionStringLocalDB.
Imports System.Data.SqlClient

Partial Public Class frmScheduledSMS
    
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The result is untyped (Object) but always a String here: "" on Saturday and Sunday,
    ''' otherwise either the text of the total-count query or a summary message, chosen by
    ''' _strReturnType. Both counts only include cars whose LastKnownLatLonDate is today or later,
    ''' whose plate ends in today's digit pair, and whose Model and owner UserName match the
    ''' arguments exactly.
    ''' </summary>
    Public Shared Function CodingCount(ByVal _strOwner As String, ByVal _strModel As String, ByVal _strReturnType As String)
        Dim intOnCodeCount As Integer
        Dim intTotal As Integer
        Dim strSQL, strCodedPlateLastNumbers As String
        Dim strToday As String
        Dim strDistance As String
        ' DayOfWeek counts Sunday as 0, so subtracting 1 maps Monday to 0 and Friday to 4, while
        ' Sunday becomes -1 and Saturday 5, and both fall to Case Else. Example: on a Wednesday
        ' the value is 2, giving '5','6', so a plate ending in 5 or 6 is counted.
        Select Case Now.DayOfWeek - 1
            Case 0  'Monday
                strCodedPlateLastNumbers = "'1','2'"
            Case 1  'Tuesday
                strCodedPlateLastNumbers = "'3','4'"
            Case 2
                strCodedPlateLastNumbers = "'5','6'"
            Case 3
                strCodedPlateLastNumbers = "'7','8'"
            Case 4
                strCodedPlateLastNumbers = "'9','0'"
            Case Else
                ' The marker is tested just below, so weekend calls return before any query runs.
                strCodedPlateLastNumbers = "WEEKEND"

        End Select
        If strCodedPlateLastNumbers = "WEEKEND" Then
            Return ""
        End If
        ' Compared as text against the datetime column, this date means midnight today, so any
        ' position reported since midnight qualifies.
        strToday = Now.ToString("yyyy-MM-dd")

        ' Kept as text because it is spliced directly into the first query's WHERE clause as the
        ' upper bound on the computed distance.
        strDistance = "1"

        ' In the first query, the inner SELECT computes a distance for every car from its garage
        ' coordinates and last-known coordinates, scaled by the constants shown. It is a derived
        ' table so the outer WHERE can filter on the distance alias. Rows with a distance up to
        ' strDistance count as inside the garage.
        strSQL = "  SELECT  COUNT(*) FROM ( "
        strSQL &= "   SELECT  1.60934 * ( 3956 * 2 *  "
        strSQL &= "  SIN(SQRT( POWER(SIN(( GarageLatitude  - abs(LastknownLatitude)) * pi()/180 / 2),  2) + COS( GarageLatitude * pi()/180 )  "
        strSQL &= "  * COS(abs(LastknownLatitude) *  pi()/180) * POWER(SIN(( GarageLongitude - LastknownLongitude) *  pi()/180 / 2), 2) ))  )"
        strSQL &= "  AS distance,OwnerCode, PlateNumber,Model, LastKnownLatLonDate, GarageLatitude,GarageLongitude,LastKnownBarangay,LastKnownCity FROM Cars as   dest    "
        strSQL &= "  ) AS TMP  "
        strSQL &= "  INNER JOIN GPSUser B ON TMP.OwnerCode = B.ID"
        strSQL &= "  WHERE TMP.LastKnownLatLonDate >= '" & strToday & "' "
        strSQL &= "  AND  distance <=" & strDistance
        ' RIGHT(PlateNumber,1) takes the last character of the plate text, so a plate ending in a
        ' space or a letter never matches the digit list.
        strSQL &= "  AND RIGHT(PlateNumber,1) IN (" & strCodedPlateLastNumbers & ")"
        ' Single quotes are doubled so that a model or owner name containing an apostrophe stays
        ' inside its SQL literal.
        strSQL &= "  AND Model = '" & _strModel.Replace("'", "''") & "'"
        strSQL &= "  AND B.UserName = '" & _strOwner.Replace("'", "''") & "'"

        ' The count of cars inside the garage becomes the first number in the message.
        intOnCodeCount = CInt(qFunctions.GetScalar(strSQL, My.Settings.ConnectionString))

        ' The second query repeats the same filters without the distance test and gives the total.
        ' strSQL is overwritten here, which is why the non-MESSAGE branch returns this query's
        ' text rather than the first one's.
        strSQL = "  SELECT  count(*) FROM Cars TMP"
        strSQL &= "  INNER JOIN GPSUser B ON TMP.OwnerCode = B.ID"
        strSQL &= "  WHERE TMP.LastKnownLatLonDate >= '" & strToday & "' "
        strSQL &= "  AND RIGHT(PlateNumber,1) IN (" & strCodedPlateLastNumbers & ")"
        strSQL &= "  AND Model = '" & _strModel.Replace("'", "''") & "'"
        strSQL &= "  AND B.UserName = '" & _strOwner.Replace("'", "''") & "'"
        intTotal = CInt(qFunctions.GetScalar(strSQL, My.Settings.ConnectionString))
        ' Any value other than exactly "MESSAGE" (case-sensitive) selects the SQL text.
        If _strReturnType <> "MESSAGE" Then
            CodingCount = strSQL
        Else
            ' "htt " gives the hour without a leading zero followed by the AM/PM designator.
            ' Example: at 15:20 on a Wednesday with 2 of 5 cars, the result is "Coding Count 3PM
            ' Wednesday inside Garage is 2 of 5".
            CodingCount = "Coding Count " & Now.ToString("htt ") & Now.DayOfWeek.ToString & " inside Garage is " & intOnCodeCount.ToString & " of " & intTotal.ToString
        End If
    End Function
    ''' <summary>
    ''' Every added log row passes through ArrangeGridRows, so sorting and trimming happen once per
    ''' row rather than once per batch.
    ''' </summary>
    Private Sub AddRow2Grid(ByVal _strRow() As String)

        dgLogs.Rows.Add(_strRow)
        ArrangeGridRows()
    End Sub
    ''' <summary>
    ''' Reloads the user grid on every keystroke, so the filter applies as the user types.
    ''' </summary>
    Private Sub txtUserFilter_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtUserFilter.TextChanged
        refresh_dgUser()
    End Sub
    
    ''' <summary>
    ''' Sorts dgLogs descending by its "Sort" column and removes at most one row per call when the
    ''' count exceeds nudMaxGridRows. Because rows arrive one at a time, this holds the grid at the
    ''' limit.
    ''' </summary>
    Private Sub ArrangeGridRows()
        Dim intCurrentRowCount As Integer

        ' Either guard skips both the sort and the trim. While auto-refresh is off, rows pile up
        ' past the limit, and each later call removes only one of them.
        If Not chkAutoRefreshGrid.Checked Then Exit Sub
        If dgLogs.CurrentRow Is Nothing Then Exit Sub

        dgLogs.ClearSelection()
        ' This index is taken before sorting. After the descending sort it holds the row with the
        ' lowest Sort value, which is the row removed. Example: with a limit of 100 and 101 rows,
        ' index 100 is dropped and 100 rows remain.
        intCurrentRowCount = dgLogs.Rows.Count - 1
        dgLogs.Sort(dgLogs.Columns("Sort"), System.ComponentModel.ListSortDirection.Descending)

        If dgLogs.Rows.Count > nudMaxGridRows.Value Then
            ' Removal goes through SelectedRows, which is why the selection is cleared at the
            ' start of the method.
            dgLogs.Rows(intCurrentRowCount).Selected = True
            dgLogs.CurrentCell = dgLogs.Rows(intCurrentRowCount).Cells(0)
            dgLogs.Rows.Remove(dgLogs.SelectedRows(0))
        End If
        ' Afterwards the row with the highest Sort value becomes current and is scrolled to the
        ' top.
        If dgLogs.Rows.Count > 0 Then
            dgLogs.CurrentCell = dgLogs.Rows(0).Cells(0)
            dgLogs.FirstDisplayedScrollingRowIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Opens the date dialog seeded with the box's current text; the second argument is passed as
    ''' given.
    ''' </summary>
    Private Sub txtDateNextRuntime_Click(sender As System.Object, e As System.EventArgs) Handles txtDateNextRuntime.Click
        Dim _frmDateDialog As New frmDateDialog(txtDateNextRuntime.Text, "SUNDAY")
        If _frmDateDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' CDate raises an error if SelectedDate cannot be converted to a date.
            Dim _selecteddate As Date = CDate(_frmDateDialog.SelectedDate)
            ' The date is stored in 12-hour form with no space before the designator, so 15:05
            ' becomes "03:05PM".
            txtDateNextRuntime.Text = _selecteddate.ToString("yyyy-MM-dd hh:mmtt")

        End If
    End Sub

    ''' <summary>
    ''' Any of the five period radio buttons reloads the reminder grid, including a click on the one
    ''' that is already checked.
    ''' </summary>
    Private Sub rdoPeriod_Click(sender As System.Object, e As System.EventArgs) Handles rdoYear.Click, rdoMonth.Click, rdoWeek.Click, rdoToday.Click, rdoAll.Click
        Refresh_dgReminder()
    End Sub

    
    Private Sub btnScheduler_Click(sender As System.Object, e As System.EventArgs) Handles btnScheduler.Click
        Dim _str As String
        ' The prefix tells the trigger form whether the text is a command or a message. IIf
        ' evaluates both branches, which does no harm here because both are constants.
        _str = IIf(rdoTypeCommand_Edit.Checked, "Command:", "Messages:") + txtMessageCommandToSend.Text

        ' Requires a current reminder row whose id cell converts to an integer. With no row
        ' selected, no trigger dialog opens.
        If dgReminders.CurrentRow Is Nothing Then Exit Sub
        ' The reminder id and the prefixed text go to the trigger dialog. It is shown modally, so
        ' this handler waits until the dialog closes.
        Dim _frm As New frmSchedulerNewTrigger(CInt(dgReminders.CurrentRow.Cells("id").Value.ToString()), _str)
        _frm.ShowDialog()
    End Sub


    ''' <summary>
    ''' Rebuilds the local Cars table as a copy of the main database's cars in four steps: drop,
    ''' create, read every source row, then one batch insert that keeps the source IDs. Only the
    ''' local database is written to.
    ''' </summary>
    Private Sub OverwriteLocalDBCarsTable()
        Dim stSQL As String
        Dim stStaticSQL As String = ""
        Try
            ' The table is dropped only if it exists, so a first run against an empty local
            ' database still works.
            stSQL = "  IF OBJECT_ID('dbo.Cars', 'U') IS NOT NULL"
            stSQL &= " DROP TABLE dbo.Cars; "

            ' This check runs before any command. When both settings name the same database,
            ' ignoring case and outer spaces, the method returns without dropping the source
            ' table.
            If My.Settings.ConnectionStringLocalDB.ToUpper.Trim = My.Settings.ConnectionString.ToUpper.Trim Then Return

            qFunctions.CreateCommand(stSQL, My.Settings.ConnectionStringLocalDB)
            stSQL = "  "
            ' The columns created here must match the insert column list and the value order built
            ' below; adding a column means changing all three places.
            stSQL &= "    CREATE TABLE [dbo].[CARS]("
            stSQL &= "   	[ID] [int] IDENTITY(1,1) NOT NULL,"
            stSQL &= "   	[PhoneNumber] [nvarchar](13) NULL,"
            stSQL &= "   	[Alias] [varchar](15) NULL,"
            stSQL &= "   	[IMEI] [varchar](25) NULL,"
            stSQL &= "   	[PlateNumber] [nvarchar](10) NULL,"
            stSQL &= "   	[Garage] [nvarchar](15) NULL,"
            stSQL &= "   	[Model] [nvarchar](20) NULL,"
            stSQL &= "   	[OwnerCode] [smallint] NULL,"
            stSQL &= "   	[GPSModel] [smallint] NULL,"
            stSQL &= "   	[GPSPassword] [varchar](6) NULL,"
            stSQL &= "   	[SMSLoadSchedule] [datetime] NULL,"
            stSQL &= "   	[Awake] [bit] NULL,"
            stSQL &= "   	[Interval] [smallint] NULL,"
            stSQL &= "   	[CurrentInterval] [smallint] NULL,"
            stSQL &= "   	[SpeedLimit] [tinyint] NULL,"
            stSQL &= "   	[LastKnownLatLonDate] [datetime] NULL,"
            stSQL &= "   	[LastKnownLatitude] [float] NOT NULL,"
            stSQL &= "   	[LastKnownLongitude] [float] NOT NULL,"
            stSQL &= "   	[LastKnownID] [int] NULL,"
            stSQL &= "   	[ValidTo] [datetime] NULL,"
            stSQL &= "   	[LastKnownStreet] [varchar](100) NULL,"
            stSQL &= "   	[LastKnownBarangay] [varchar](60) NULL,"
            stSQL &= "   	[LastKnownCity] [varchar](50) NULL,"
            stSQL &= "   	[LastKnownStreetID] [int] NULL,"
            stSQL &= "   	[LastKnownBarangayID] [int] NULL,"
            stSQL &= "   	[LastKnownCityID] [int] NULL,"
            stSQL &= "   	[LastKnownSpeed] [int] NULL,"
            stSQL &= "   	[LastKnownAcc] [int] NULL,"
            stSQL &= "   	[LastKnownPower] [int] NULL,"
            stSQL &= "   	[LastKnownDoor] [int] NULL,"
            stSQL &= "   	[Switch] [bit] NULL,"
            stSQL &= "   	[UserType] [tinyint] NULL,"
            stSQL &= "   	[GarageLatitude] [float] NULL,"
            stSQL &= "   	[GarageLongitude] [float] NULL,"
            stSQL &= "   	[CodingDay] [tinyint] NULL,"
            stSQL &= "   	[CurrentKM] [int] NULL,"
            stSQL &= "   	[GeoFenceStatus] [smallint] NULL,"
            stSQL &= "   	[Immobilized] [tinyint] NULL,"
            stSQL &= "   	[ReceivedBy] [varchar](13) NULL,"
            stSQL &= "   	[LastKnownGeoCodeLocationDistance] [float] NULL,"
            stSQL &= "   	[FixThreshold] [int] NULL,"
            stSQL &= "   	[LastKnownGPSSignalDate] [datetime] NULL,"
            stSQL &= "   	[LastKnownSentCommand] [varchar](15) NULL,"
            stSQL &= "   	[LastKnownSentCommandDate] [datetime] NULL,"
            stSQL &= "   	[LastKnownSentCommandSender] [varchar](20) NULL,"
            stSQL &= "   	[LimitWhere] [bit] NULL,"
            stSQL &= "   	[InstalledDate] [datetime] NULL,"
            stSQL &= "   	[Grouping1] [varchar](20) NULL,"
            stSQL &= "   	[DateModified] [datetime] NULL,"
            stSQL &= "   	[DateCreated] [datetime] NULL,"
            stSQL &= "   	[Agent] [varchar](20) NULL,"
            stSQL &= "   	[DateDelivered] [datetime] NULL"
            stSQL &= "   ) ON [PRIMARY]"
            qFunctions.CreateCommand(stSQL, My.Settings.ConnectionStringLocalDB)
            stSQL = ""
            stSQL &= " SELECT * "
            ' Remote-access sessions copy from vw_LiveCars instead. The view must expose every
            ' column read below, or reader.Item throws for the missing name.
            If mdiForm.GlobalVariables.LOGRemoteAccess Then
                stSQL &= " FROM vw_LiveCars   "
            Else
                stSQL &= " FROM Cars   "

            End If

            Dim strReturnSQL As String = ""
            ' The source connection stays open until the final insert has run, because that insert
            ' is issued inside these Using blocks.
            Using sqlConnection As New SqlConnection(My.Settings.ConnectionString)
                Using cmd As New SqlCommand(stSQL, sqlConnection)
                    cmd.Connection.Open()
                    Using reader = cmd.ExecuteReader()
                        While reader.Read()
                            ' Each source row becomes one SELECT of literal values followed by "
                            ' UNION", so all rows arrive in a single INSERT ... SELECT statement.
                            ' Because this is UNION rather than UNION ALL, fully identical rows
                            ' collapse into one.
                            strReturnSQL &= " SELECT  "
                            ' The ID is written unquoted and kept as it is, which the
                            ' IDENTITY_INSERT setting below allows.
                            strReturnSQL &= " [ID] = " & reader.Item("ID").ToString & " "
                            ' For text columns, a null reads as empty text and becomes '' in the
                            ' literal; quotes are doubled.
                            strReturnSQL &= ", [PhoneNumber] = '" & reader.Item("PhoneNumber").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [Alias] = '" & reader.Item("Alias").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [IMEI] = '" & reader.Item("IMEI").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [PlateNumber] = '" & reader.Item("PlateNumber").ToString.Replace("'", "''") & "' "
                            ' A null or empty Garage becomes '0' rather than ''.
                            strReturnSQL &= ", [Garage] = '" & IIf(reader.Item("Garage").ToString = "", "0", reader.Item("Garage").ToString).ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [Model] = '" & reader.Item("Model").ToString.Replace("'", "''") & "' "
                            ' Numeric columns substitute 0 for null, so the copy holds 0 wherever
                            ' the source held NULL.
                            strReturnSQL &= ", [OwnerCode] = " & IIf(reader.Item("OwnerCode").ToString = "", "0", reader.Item("OwnerCode").ToString) & " "
                            strReturnSQL &= ", [GPSModel] = " & IIf(reader.Item("GPSModel").ToString = "", "0", reader.Item("GPSModel").ToString) & " "
                            strReturnSQL &= ", [GPSPassword] = '" & reader.Item("GPSPassword").ToString.Replace("'", "''") & "' "
                            ' Dates are written by SqlLiteral in one fixed format, whatever the
                            ' machine's regional settings, and a null date stays NULL. Bits are
                            ' written as the reader's ToString text, and fractions in invariant form.
                            strReturnSQL &= ", [SMSLoadSchedule] = " & SqlLiteral(reader.Item("SMSLoadSchedule")) & " "
                            strReturnSQL &= ", [Awake] = '" & reader.Item("Awake").ToString & "' "
                            strReturnSQL &= ", [Interval] = " & IIf(reader.Item("Interval").ToString = "", "0", reader.Item("Interval").ToString) & " "
                            strReturnSQL &= ", [CurrentInterval] = " & IIf(reader.Item("CurrentInterval").ToString = "", "0", reader.Item("CurrentInterval").ToString) & " "
                            strReturnSQL &= ", [SpeedLimit] = " & IIf(reader.Item("SpeedLimit").ToString = "", "0", reader.Item("SpeedLimit").ToString) & " "
                            strReturnSQL &= ", [LastKnownLatLonDate] = " & SqlLiteral(reader.Item("LastKnownLatLonDate")) & " "
                            ' Invariant culture keeps a decimal point, so 14.5 stays 14.5 rather
                            ' than becoming 14,5 under a comma-decimal culture, which SQL would
                            ' read as two values. A null becomes 0, which meets this column's NOT
                            ' NULL rule.
                            strReturnSQL &= ", [LastKnownLatitude] = " & IIf(reader.Item("LastKnownLatitude").ToString = "", "0", Convert.ToString(reader.Item("LastKnownLatitude"), Globalization.CultureInfo.InvariantCulture)) & " "
                            strReturnSQL &= ", [LastKnownLongitude] = " & IIf(reader.Item("LastKnownLongitude").ToString = "", "0", Convert.ToString(reader.Item("LastKnownLongitude"), Globalization.CultureInfo.InvariantCulture)) & " "
                            strReturnSQL &= ", [LastKnownID] = " & IIf(reader.Item("LastKnownID").ToString = "", "0", reader.Item("LastKnownID").ToString) & " "
                            strReturnSQL &= ", [ValidTo] = " & SqlLiteral(reader.Item("ValidTo")) & " "
                            strReturnSQL &= ", [LastKnownStreet] = '" & reader.Item("LastKnownStreet").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [LastKnownBarangay] = '" & reader.Item("LastKnownBarangay").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [LastKnownCity] = '" & reader.Item("LastKnownCity").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [LastKnownStreetID] = " & IIf(reader.Item("LastKnownStreetID").ToString = "", "0", reader.Item("LastKnownStreetID").ToString) & " "
                            strReturnSQL &= ", [LastKnownBarangayID] = " & IIf(reader.Item("LastKnownBarangayID").ToString = "", "0", reader.Item("LastKnownBarangayID").ToString) & " "
                            strReturnSQL &= ", [LastKnownCityID] = " & IIf(reader.Item("LastKnownCityID").ToString = "", "0", reader.Item("LastKnownCityID").ToString) & " "
                            strReturnSQL &= ", [LastKnownSpeed] = " & IIf(reader.Item("LastKnownSpeed").ToString = "", "0", reader.Item("LastKnownSpeed").ToString) & " "
                            strReturnSQL &= ", [LastKnownAcc] = " & IIf(reader.Item("LastKnownAcc").ToString = "", "0", reader.Item("LastKnownAcc").ToString) & " "
                            strReturnSQL &= ", [LastKnownPower] = " & IIf(reader.Item("LastKnownPower").ToString = "", "0", reader.Item("LastKnownPower").ToString) & " "
                            strReturnSQL &= ", [LastKnownDoor] = " & IIf(reader.Item("LastKnownDoor").ToString = "", "0", reader.Item("LastKnownDoor").ToString) & " "
                            ' A null bit becomes 'FALSE'; otherwise the text is the Boolean's
                            ' ToString, "True" or "False", which SQL Server converts for a bit
                            ' column.
                            strReturnSQL &= ", [Switch] = '" & IIf(reader.Item("Switch").ToString = "", "FALSE", reader.Item("Switch").ToString) & "' "
                            strReturnSQL &= ", [UserType] = " & IIf(reader.Item("UserType").ToString = "", "0", reader.Item("UserType").ToString) & " "
                            strReturnSQL &= ", [GarageLatitude] = " & IIf(reader.Item("GarageLatitude").ToString = "", "0", Convert.ToString(reader.Item("GarageLatitude"), Globalization.CultureInfo.InvariantCulture)) & " "
                            strReturnSQL &= ", [GarageLongitude] = " & IIf(reader.Item("GarageLongitude").ToString = "", "0", Convert.ToString(reader.Item("GarageLongitude"), Globalization.CultureInfo.InvariantCulture)) & " "
                            strReturnSQL &= ", [CodingDay] = " & IIf(reader.Item("CodingDay").ToString = "", "0", reader.Item("CodingDay").ToString) & " "
                            strReturnSQL &= ", [CurrentKM] = " & IIf(reader.Item("CurrentKM").ToString = "", "0", reader.Item("CurrentKM").ToString) & " "
                            strReturnSQL &= ", [GeoFenceStatus] = " & IIf(reader.Item("GeoFenceStatus").ToString = "", "0", reader.Item("GeoFenceStatus").ToString) & " "
                            strReturnSQL &= ", [Immobilized] = " & IIf(reader.Item("Immobilized").ToString = "", "0", reader.Item("Immobilized").ToString) & " "
                            strReturnSQL &= ", [ReceivedBy] = '" & reader.Item("ReceivedBy").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [LastKnownGeoCodeLocationDistance] = " & IIf(reader.Item("LastKnownGeoCodeLocationDistance").ToString = "", "0", Convert.ToString(reader.Item("LastKnownGeoCodeLocationDistance"), Globalization.CultureInfo.InvariantCulture)) & " "
                            strReturnSQL &= ", [FixThreshold] = " & IIf(reader.Item("FixThreshold").ToString = "", "0", reader.Item("FixThreshold").ToString) & " "
                            strReturnSQL &= ", [LastKnownGPSSignalDate] = " & SqlLiteral(reader.Item("LastKnownGPSSignalDate")) & " "
                            strReturnSQL &= ", [LastKnownSentCommand] = '" & reader.Item("LastKnownSentCommand").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [LastKnownSentCommandDate] = " & SqlLiteral(reader.Item("LastKnownSentCommandDate")) & " "
                            strReturnSQL &= ", [LastKnownSentCommandSender] = '" & reader.Item("LastKnownSentCommandSender").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [LimitWhere] = '" & IIf(reader.Item("LimitWhere").ToString = "", "FALSE", reader.Item("LimitWhere").ToString) & "' "
                            strReturnSQL &= ", [InstalledDate] = " & SqlLiteral(reader.Item("InstalledDate")) & " "
                            strReturnSQL &= ", [Grouping1] = '" & reader.Item("Grouping1").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [DateModified] = " & SqlLiteral(reader.Item("DateModified")) & " "
                            strReturnSQL &= ", [DateCreated] = " & SqlLiteral(reader.Item("DateCreated")) & " "
                            strReturnSQL &= ", [Agent] = '" & reader.Item("Agent").ToString.Replace("'", "''") & "' "
                            strReturnSQL &= ", [DateDelivered] = " & SqlLiteral(reader.Item("DateDelivered")) & " "

                            ' The UNION after the last row is trimmed off below.
                            strReturnSQL &= " UNION"

                        End While

                        ' With no source rows the method returns here, leaving the newly created
                        ' local table empty.
                        If strReturnSQL.Length = 0 Then Return
                        ' Removes the five letters of the final "UNION" and keeps its leading
                        ' space, so "... 'x'  UNION" ends as "... 'x'  ".
                        strReturnSQL = Microsoft.VisualBasic.Left(strReturnSQL, strReturnSQL.Length - 5)
                        ' IDENTITY_INSERT lets the explicit source IDs go into the IDENTITY
                        ' column; it is switched off at the end of the same batch.
                        stStaticSQL = " SET IDENTITY_INSERT CARS ON "
                        stStaticSQL &= " INSERT INTO CARS ("
                        stStaticSQL &= "       [ID],[PhoneNumber],[Alias],[IMEI],[PlateNumber],"
                        stStaticSQL &= " [Garage],[Model],[OwnerCode],[GPSModel],[GPSPassword],[SMSLoadSchedule],"
                        stStaticSQL &= " [Awake],[Interval],[CurrentInterval],[SpeedLimit],[LastKnownLatLonDate],"
                        stStaticSQL &= " [LastKnownLatitude],[LastKnownLongitude],[LastKnownID],[ValidTo],"
                        stStaticSQL &= " [LastKnownStreet],[LastKnownBarangay],[LastKnownCity],[LastKnownStreetID],"
                        stStaticSQL &= " [LastKnownBarangayID],[LastKnownCityID],[LastKnownSpeed],[LastKnownAcc],"
                        stStaticSQL &= " [LastKnownPower],[LastKnownDoor],[Switch],[UserType],[GarageLatitude],"
                        stStaticSQL &= " [GarageLongitude],[CodingDay],[CurrentKM],[GeoFenceStatus],[Immobilized],"
                        stStaticSQL &= " [ReceivedBy],[LastKnownGeoCodeLocationDistance],[FixThreshold],[LastKnownGPSSignalDate],"
                        stStaticSQL &= " [LastKnownSentCommand],[LastKnownSentCommandDate],[LastKnownSentCommandSender],"
                        stStaticSQL &= " [LimitWhere],[InstalledDate],[Grouping1],[DateModified],[DateCreated],[Agent],[DateDelivered]  "
                        stStaticSQL &= " )"
                        stStaticSQL &= strReturnSQL
                        stStaticSQL &= " SET IDENTITY_INSERT CARS OFF  "

                        ' The whole SET / INSERT / SET batch goes to the local database as a
                        ' single command string.
                        qFunctions.CreateCommand(stStaticSQL, My.Settings.ConnectionStringLocalDB)
                    End Using
                End Using
            End Using
        Catch ex As SqlException
            ' Only SqlExceptions whose message contains "network" (case-sensitive) are shown.
            ' Other exceptions propagate to the caller, as in the GPSUser copy.
            If ex.Message.Contains("network") Then
                ' The current time is prefixed to the message, so repeated network failures can be
                ' told apart in the label.
                lblSystemMessage.Text = Now.ToLongTimeString & "  " & ex.Message
            Else
                Throw ex
            End If
        End Try
    End Sub
End Class
