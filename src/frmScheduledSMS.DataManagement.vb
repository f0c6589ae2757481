' Rebuilds a local database's GPSUser table from the server's GPSUser table, or from the
' vw_liveGPSUser view when remote access is ticked, keeping the server's ids, and stamps each
' copy's time in the user settings. The remaining handlers keep the reminder editor and the
' dgReminders grid in step, set the shared remote-access flag that the copy reads, and mark the
' editor as edited. The nested CommandResult class turns a message command's first word into a
' call to a counting function, passing the return type chosen by the button that was clicked.
Imports System.Data.SqlClient

Partial Public Class frmScheduledSMS
    Inherits System.Windows.Forms.Form

    ' ###################################################################################################################################
    ' ###################################################################################################################################
    ' #########################   Upload data from SSSData to SSSDataUAT and refresh GPSUser and CarMobileNumbers #######################
    ' ###################################################################################################################################
    ' ###################################################################################################################################

#Region "  GPSUser and Car Data Management "

    Private Sub OverwriteLocalDBGPSUserTable()
        Try
            Dim strSQL, strInsert As String

            ' ####################################################################################
            ' Copy GPS users to Local database from SSS 414 or liveGPSUser view
            strSQL = "  IF OBJECT_ID('dbo.GPSUser', 'U') IS NOT NULL"
            strSQL += " DROP TABLE dbo.GPSUser; "
            ' The check sits before the DROP runs, so when both settings name the same database
            ' (ignoring case and outer spaces) nothing is dropped or copied and the method simply
            ' returns.
            If My.Settings.ConnectionStringLocalDB.ToUpper.Trim = My.Settings.ConnectionString.ToUpper.Trim Then Exit Sub
            ' Dropping and recreating the table discards every local row and resets the identity
            ' column, so the copy always starts from an empty table.
            qFunctions.CreateCommand(strSQL, My.Settings.ConnectionStringLocalDB)

            strSQL = "  "
            strSQL += "            CREATE TABLE [dbo].[GPSUser]("
            strSQL += "   	[id] [int] IDENTITY(1,1) NOT NULL,"
            strSQL += "   	[UserName] [varchar](50) NOT NULL,"
            strSQL += "   	[PhoneNumber] [varchar](13) NOT NULL,"
            strSQL += "   	[ValidFrom] [datetime] NULL,"
            strSQL += "   	[ValidTo] [datetime] NULL,"
            strSQL += "   	[GatewayNotification] [varchar](15) NULL,"
            strSQL += "   	[PhoneNetwork] [varchar](50) NULL,"
            strSQL += "  	[Phone_Network] [tinyint] NULL,"
            strSQL += "   	[PhoneNetworkCappingInterval] [int] NULL"
            strSQL += "   ) ON [PRIMARY]"
            qFunctions.CreateCommand(strSQL, My.Settings.ConnectionStringLocalDB)

            strSQL = ""
            strSQL += " SELECT * "
            ' The shared remote-access flag picks the source on the server connection: the live
            ' view when ticked, the plain table otherwise.
            If mdiForm.GlobalVariables.LOGRemoteAccess Then
                strSQL += " FROM vw_liveGPSUser   "
            Else
                strSQL += " FROM GPSUser   "
            End If

            strInsert = ""
            ' Reads go through the server connection string while every write below goes to the
            ' local one, so both databases are open during the copy.
            Using dbLinkedSQL As New SqlConnection(My.Settings.ConnectionString)
                Using cmdLinkSQL As New SqlCommand(strSQL, dbLinkedSQL)
                    cmdLinkSQL.Connection.Open()
                    Using dtrResult As SqlDataReader = cmdLinkSQL.ExecuteReader()
                        While dtrResult.Read()
                            ' Each row becomes one SELECT of literal values, chained with UNION;
                            ' with two rows the text is "SELECT ... UNION SELECT ... UNION" before
                            ' the tail is cut.
                            strInsert += " SELECT  "
                            ' The id is written unquoted, straight from its text form, so it lands
                            ' as a number in the identity column.
                            strInsert += " [ID] = " & dtrResult.Item("ID").ToString & " "
                            ' Text values are wrapped in single quotes, with any embedded quote
                            ' doubled so it stays inside the literal. The dates and network
                            ' numbers go through SqlLiteral, so a null stays NULL.
                            strInsert += ", [UserName] = '" & dtrResult.Item("UserName").ToString.Replace("'", "''") & "' "
                            strInsert += ", [PhoneNumber] = '" & dtrResult.Item("PhoneNumber").ToString.Replace("'", "''") & "' "
                            strInsert += ", [ValidFrom] = " & SqlLiteral(dtrResult.Item("ValidFrom")) & " "
                            strInsert += ", [ValidTo] = " & SqlLiteral(dtrResult.Item("ValidTo")) & " "
                            strInsert += ", [GatewayNotification] = '" & dtrResult.Item("GatewayNotification").ToString.Replace("'", "''") & "' "
                            strInsert += ", [PhoneNetwork] = '" & dtrResult.Item("PhoneNetwork").ToString.Replace("'", "''") & "' "
                            strInsert += ", [Phone_Network] = " & SqlLiteral(dtrResult.Item("Phone_Network")) & " "
                            strInsert += ", [PhoneNetworkCappingInterval] = " & SqlLiteral(dtrResult.Item("PhoneNetworkCappingInterval")) & " "
                            ' UNION, unlike UNION ALL, drops rows that are equal in every column,
                            ' so exact duplicates from the source are inserted only once.
                            strInsert += " UNION"
                        End While
                        ' With no source rows the text stays empty, no INSERT is sent, and the
                        ' freshly created local table is left empty.
                        If strInsert.Length > 0 Then
                            ' Cutting the last five characters removes the final "UNION" and
                            ' leaves only a harmless trailing space.
                            strInsert = Strings.Left(strInsert, strInsert.Length - 5)

                            ' IDENTITY_INSERT must be on for the explicit ids to be accepted, so
                            ' local ids match the server's. It is switched off again in the same
                            ' batch.
                            strSQL = " SET IDENTITY_INSERT GPSUser ON "
                            strSQL += " INSERT INTO GPSUser ([id] ,[UserName],[PhoneNumber] ,[ValidFrom],[ValidTo],[GatewayNotification]"
                            strSQL += " ,[PhoneNetwork] ,[Phone_Network],[PhoneNetworkCappingInterval]) " & strInsert
                            strSQL += " SET IDENTITY_INSERT GPSUser OFF  "
                            qFunctions.CreateCommand(strSQL, My.Settings.ConnectionStringLocalDB)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As SqlException
            ' A SqlException whose message mentions "network" is shown with the time in the status
            ' label and swallowed. Any other SqlException is raised again, and exceptions of other
            ' types pass straight through.
            If ex.Message.Contains("network") Then
                lblSystemMessage.Text = Now.ToLongTimeString & "  " & ex.Message
            Else
                Throw ex
            End If
        End Try
    End Sub


    ''' <summary>
    ''' A value read from the server as a literal of a copy's INSERT: NULL for a null value, a date
    ''' in ISO 8601 form whatever the machine's regional settings, and other values quoted.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal _value As Object) As String
        If IsDBNull(_value) Then Return "NULL"
        ' The fixed pattern with the invariant culture gives text such as
        ' '2024-01-31T09:05:00.000', which SQL Server reads the same way whatever the language
        ' settings.
        If TypeOf _value Is Date Then Return "'" & CDate(_value).ToString("yyyy-MM-ddTHH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "'"
        ' A non-date, non-null value such as a tinyint 3 becomes '3', which SQL Server converts
        ' implicitly when it is inserted into the numeric column.
        Return "'" & _value.ToString.Replace("'", "''") & "'"
    End Function

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' ####################################################################################
        ' Refresh dgReminder and populate table MobileNumbersLinked in SSSScheduledMessage
        Refresh_dgReminder()
    End Sub

    Private Sub btnCopyCarsFromServerToLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyCarsFromServerToLocal.Click
        ' ####################################################################################
        ' Copy cars to Local database from SSS 414
        OverwriteLocalDBCarsTable()

        ' The settings are saved right away so the stamp survives a restart, and the text box
        ' shows the saved value.
        My.Settings.dteCarsDate = Now()
        My.Settings.Save()
        txtCarsDate.Text = My.Settings.dteCarsDate
    End Sub

    Private Sub btnCopyGPSUserfromServerToLocalDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyGPSUserfromServerToLocalDB.Click
        OverwriteLocalDBGPSUserTable()
        ' The stamp is written even when the copy returned early on matching connection strings or
        ' swallowed a network error.
        My.Settings.dteGPSUserDate = Now()
        My.Settings.Save()
        txtGPSUserDate.Text = My.Settings.dteGPSUserDate
    End Sub

#End Region

#Region "  Checked changed "

    Private Sub btnSendSMSNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendSMSNow.Click
        ' Only the grid cell changes. The value is text in minute resolution with a trailing
        ' space, not a Date.
        dgReminders.CurrentRow.Cells("NextRunTime").Value = Now.ToString("yyyy-MM-dd HH:mm ")
    End Sub

    Private Sub chkRemoteAccess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemoteAccess.CheckedChanged
        ' The Cars and GPSUser copies read the server views while this is ticked.
        mdiForm.GlobalVariables.LOGRemoteAccess = chkRemoteAccess.Checked
    End Sub

    Private Sub lblSystemMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSystemMessage.Click
        lblSystemMessage.Text = ""
    End Sub

    ' ######################################################################################
    ' Add or remove minutes inside a covered hour interval calculating the best interval if possible
    Private Sub CoveredHours_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles chk1.Click, chk2.Click, chk3.Click, chk4.Click, chk5.Click, chk6.Click, chk7.Click, _
            chk8.Click, chk9.Click, chk10.Click, chk11.Click, chk12.Click, chk13.Click, chk14.Click, chk15.Click, chk16.Click, chk17.Click, _
            chk18.Click, chk19.Click, chk20.Click, chk21.Click, chk22.Click, chk23.Click, chk24.Click

        ' Clicks count only while the editor's id matches the grid's current row, so hours are
        ' never written into another reminder. A txtID that is not a number makes CInt throw.
        If dgReminders.CurrentRow.Cells("id").Value <> CInt(txtID.Text) Then Exit Sub
        txtCoveredHours.Text = ConcatenateCoveredHours()

        ' Covered hours and a minute interval are kept apart: once any hour is listed, the
        ' interval is reset to 0.
        If txtCoveredHours.Text.Length > 0 Then nudMinutesToSend.Value = 0
    End Sub

    ''' <summary>
    ''' Any of these edits raises the shared logTextFormChanged flag. chkActivate.Click is handled
    ''' here and also by chkActivate_Click, so a single click both sets the flag and updates the
    ''' grid.
    ''' </summary>
    Private Sub TextFormChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
           Handles txtMessageCommandToSend.Click, txtModemToSend.Click, _
            rdoTypeCommand_Edit.Click, rdoTypeMessage_Edit.Click, txtPhone_Network.Click, chkActivate.Click, nudSendMinute.ValueChanged
        logTextFormChanged = True
    End Sub

    Private Sub chkActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivate.Click
        ' The grid's Switch cell mirrors the checkbox as soon as it is clicked.
        dgReminders.CurrentRow.Cells("Switch").Value = chkActivate.Checked
    End Sub

    Private Sub rdoTypeCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTypeCommand.Click
        ' Command-type reminders get no minute interval, so picking that type clears it.
        If rdoTypeCommand.Checked Then nudMinutesToSend.Value = 0
    End Sub

#End Region

    Private Sub btnShowSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowSQL.Click
        ' ###########################################################################################
        ' Return a string table that can be joined inSQL (simulate the execution of MCS.DynamicData)
        Dim cresult As New CommandResult
        ' The same command text is evaluated, with "SQL" as the return type so the counting
        ' function gets that form of result.
        txtTest.Text = cresult.ShowResult(txtMessageCommandToSend.Text, "SQL")

    End Sub

    Private Sub btnShowResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowResult.Click
        ' ##########################################################################################
        ' Execute the command of the message column by calling MessageCommandToSend function
        Dim cresult As New CommandResult
        ' Identical to the SQL button except for the "MESSAGE" return type passed through.
        txtTest.Text = cresult.ShowResult(txtMessageCommandToSend.Text, "MESSAGE")
    End Sub

#Region "  Display  user  "

    Private Sub btnRefreshdgUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefreshdgUser.Click
        refresh_dgUser()
    End Sub

#End Region

    ''' <summary>
    ''' Evaluates the command syntax used in a reminder's message text. ShowResult is Overridable,
    ''' so a subclass can change how commands are dispatched.
    ''' </summary>
    Public Class CommandResult
        Public Overridable Function ShowResult(ByVal _strMessageCommand As String, ByVal _strReturnType As String) As String
            ' ##########################################################################################
            ' Execute the command inside a message and import from another application
            ' for use in this first application
            '
            ' To use it: -  Transform the function to Public on the external application
            '            -  Create a reference to the external dll: CarSMS.dll
            '            -  Import the Carsms.IMS_Reminder namespace
            Dim strResult As String = ""
            Dim myArray() As String
            ' Splitting on single spaces turns "FLEETCOUNT a b" into three items. Doubled spaces
            ' produce empty items, which shift the arguments.
            myArray = Split(_strMessageCommand, " ")

            ' An empty command or an unknown first word matches no case and returns an empty
            ' string. The match ignores case.
            Select Case myArray(0).ToUpper

                Case "FLEETCOUNT"
                    ' FLEETCOUNT and CODINGCOUNT need two words after the keyword. Fewer words
                    ' throw IndexOutOfRangeException.
                    strResult = FleetCount(myArray(1), myArray(2), _strReturnType)

                Case "CODINGCOUNT"
                    strResult = CodingCount(myArray(1), myArray(2), _strReturnType)

                Case "DEADSIGNAL"
                    ' DEADSIGNAL needs a third argument that CInt can convert, otherwise it
                    ' throws.
                    strResult = DeadSignal(myArray(1), myArray(2), CInt(myArray(3)), _strReturnType)

            End Select
            Return strResult
        End Function
    End Class


End Class
