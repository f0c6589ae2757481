Imports ScheduledSMS

''' <summary>The main window's start dialogs and menus.</summary>
Public Class MainWindowTests
    <Fact>
    Public Sub ConnectionDialogsStoreOkAndKeepOnCancel()
        MainForm()
        ' The current local string is kept so the Finally block can restore it for the tests that
        ' follow.
        Dim saved As String = LocalDB
        Try
            ' The function is handed the dialog when it opens; it checks that the current string
            ' is prefilled, appends a tail and presses OK.
            Using answer As New ModalAnswer(Function(f)
                                                Dim dialog As frmConnectionString = CType(f, frmConnectionString)
                                                Assert.Equal(saved, dialog.txtConnectionString.Text)
                                                dialog.txtConnectionString.Text = saved & ";Application Name=edited"
                                                dialog.OK_Button.PerformClick()
                                                Return DialogResult.OK
                                            End Function)
                Call New frmLocalDBConnection().ShowDialog()
            End Using
            ' Reload reads the settings back from storage, so the assert shows that OK saved the
            ' edit rather than only changing it in memory.
            Settings.Reload()
            Assert.Equal(saved & ";Application Name=edited", LocalDB)
            ' Both globals take the same saved local string.
            Assert.Equal(LocalDB, mdiForm.GlobalVariables.ConnectionStringLocalDB)
            Assert.Equal(LocalDB, mdiForm.GlobalVariables.STRConnectionStringFleet)

            Dim server As String = ServerDB
            ' Cancel after editing the text must leave the server string as it was.
            Using answer As New ModalAnswer(Function(f)
                                                CType(f, frmConnectionString).txtConnectionString.Text = "changed"
                                                CType(f, frmConnectionString).Cancel_Button.PerformClick()
                                                Return DialogResult.Cancel
                                            End Function)
                Call New frmConnectionString().ShowDialog()
            End Using
            Assert.Equal(server, ServerDB)
        Finally
            ' Restore the setting and both globals so later tests reach the local database as
            ' before.
            Settings.ConnectionStringLocalDB = saved
            Settings.Save()
            mdiForm.GlobalVariables.ConnectionStringLocalDB = saved
            mdiForm.GlobalVariables.STRConnectionStringFleet = saved
        End Try
    End Sub

    <Fact>
    Public Sub LibrariesShowCategoryOnlyWhenTheFlagIsSet()
        Dim main As mdiForm = MainForm()
        ' With the flag off, the click hides the Category item.
        Raise(main, "LibrariesToolStripMenuItem_Click")
        Assert.False(main.CategoryToolStripMenuItem.Available)
        mdiForm.GlobalVariables.logShowCategoryMenu = True
        Raise(main, "LibrariesToolStripMenuItem_Click")
        ' The flag is cleared before the assert, which shows the item keeps the state set at the
        ' click and keeps the flag from leaking into other tests.
        mdiForm.GlobalVariables.logShowCategoryMenu = False
        Assert.True(main.CategoryToolStripMenuItem.Available)
    End Sub

    <Fact>
    Public Sub LoadFormNamesAFormThisProgramDoesNotHoldAndReusesAnOpenOne()
        Dim main As mdiForm = MainForm()
        ' With no function, ModalAnswer collects the message box texts; the driver item names a
        ' form the program does not hold, which gives exactly one message.
        Using answer As New ModalAnswer
            Raise(main, "DriverToolStripMenuItem_Click")
            Assert.Equal({"frmLibraryDriver is not part of this program."}, answer.Texts)
        End Using
        Dim scheduler As frmScheduler = OpenForm(Of frmScheduler)("frmScheduler")
        Raise(main, "SchedulerToolStripMenuItem_Click")
        ' Single fails unless there is exactly one MDI child, so the scheduler item must bring
        ' back the form already open rather than a second one.
        Assert.Same(scheduler, main.MdiChildren.Single)
    End Sub
End Class
