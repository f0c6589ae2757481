''' <summary>
''' Shows each schedule with its trigger in a grid and opens frmSchedulerNewTrigger to add or edit a
''' trigger. Loading the form, the New button and a double-click all reload the grid through
''' RefreshSchedules, which binds dgSchedules to a left join of Schedule and ScheduleTrigger in the
''' local database.
''' </summary>
Public Class frmScheduler
    ''' <summary>
    ''' Shared, so every frmScheduler instance runs its queries through this one qlib.QClass object.
    ''' </summary>
    Shared qFunctions As New qlib.QClass

    Private Sub frmScheduler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshSchedules()
    End Sub

    ''' <summary>
    ''' Each schedule of the local database with its trigger; a schedule without one shows empty
    ''' trigger columns.
    ''' </summary>
    Private Sub RefreshSchedules()
        Dim strSQL As String
        ' The trigger's ID is renamed Trigger_ID so it doesn't clash with the schedule's ID, and
        ' the double-click handler reads both columns.
        strSQL = " SELECT A.ID, A.Name, A.Status, A.TriggersDescription, Trigger_ID = B.ID, B.TriggerType, B.Details, B.StartDate "
        strSQL &= " , B.DailyWeeklyRecur, B.Months, B.[Days], B.nthDay, B.[WeekDay], B.[Enabled], B.NextRuntime "
        strSQL &= " FROM Schedule A LEFT OUTER JOIN ScheduleTrigger B ON B.Schedule_ID = A.ID ORDER BY A.ID "
        dgSchedules.DataSource = qFunctions.getDataGridRows(strSQL, My.Settings.ConnectionStringLocalDB)
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim _frm As New frmSchedulerNewTrigger(0, txtName.Text)
        ' ShowDialog blocks until the dialog closes, so the grid is reloaded only after that.
        _frm.ShowDialog()
        RefreshSchedules()
    End Sub

    Private Sub dgSchedules_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgSchedules.CellDoubleClick
        If dgSchedules.CurrentRow Is Nothing Then Exit Sub
        Dim row As DataGridViewRow = dgSchedules.CurrentRow
        ' The left join gives a null Trigger_ID for a schedule with no trigger, so there is
        ' nothing to open.
        If IsDBNull(row.Cells("Trigger_ID").Value) Then Exit Sub
        Dim _frm As New frmSchedulerNewTrigger(row.Cells("Trigger_ID").Value.ToString, row.Cells("TriggerType").Value.ToString, row.Cells("Details").Value.ToString,
            CDate(row.Cells("StartDate").Value), row.Cells("DailyWeeklyRecur").Value.ToString, row.Cells("Months").Value.ToString, row.Cells("Days").Value.ToString,
            row.Cells("nthDay").Value.ToString, row.Cells("WeekDay").Value.ToString, row.Cells("Enabled").Value.ToString, CInt(row.Cells("ID").Value),
            row.Cells("Name").Value.ToString, row.Cells("NextRuntime").Value.ToString)
        _frm.ShowDialog()
        RefreshSchedules()
    End Sub
End Class
