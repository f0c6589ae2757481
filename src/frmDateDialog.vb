''' <summary>
''' A dialog for picking a date from a month calendar and a time from a time picker. The caller
''' passes a starting date string, and optionally a weekday name for the calendar's first column.
''' The caller then shows the dialog, checks DialogResult and reads SelectedDate. The constructor
''' stores the start date in dteDate, and Load applies it to the calendar. Label1 is rebuilt from
''' the same date-plus-time expression that SelectedDate returns, on load and whenever either
''' control changes.
''' </summary>
Public Class frmDateDialog
    ''' <summary>
    ''' Holds the starting date from the constructor until Load passes it to the calendar.
    ''' </summary>
    Dim dteDate As Date

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmDateDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Label1.Text = "Selected: " & MonthCalendar1.SelectionStart.ToShortDateString & DateTimePicker1.Value.ToString(" hh:mm tt")
        MonthCalendar1.SetDate(dteDate)
    End Sub
    Public ReadOnly Property SelectedDate() As String
        Get
            ' The short date and the time are joined by the leading space in the format, giving a
            ' 12-hour time such as "3/14/2024 02:05 PM" under an M/d/yyyy culture.
            Return MonthCalendar1.SelectionStart.ToShortDateString & DateTimePicker1.Value.ToString(" hh:mm tt")
        End Get
    End Property

    Sub New(ByVal _strDate As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' An empty string falls back to today's date; the string is then converted implicitly to
        ' Date using the current culture.
        If _strDate.Length = 0 Then _strDate = Now.ToShortDateString
        dteDate = _strDate

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Sub New(ByVal _strDate As String, ByVal _strFirstDay As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        If _strDate.Length = 0 Then _strDate = Now.ToShortDateString
        dteDate = _strDate
        ' Upper-casing makes the match case-insensitive; any other name leaves the calendar's
        ' first day unchanged.
        Dim upperStr As String = _strFirstDay.ToUpper()
        If upperStr = "MONDAY" Then
            Me.MonthCalendar1.FirstDayOfWeek = Day.Monday
        ElseIf upperStr = "TUESDAY" Then
            Me.MonthCalendar1.FirstDayOfWeek = Day.Tuesday
        ElseIf upperStr = "WEDNESDAY" Then
            Me.MonthCalendar1.FirstDayOfWeek = Day.Wednesday
        ElseIf upperStr = "THURSDAY" Then
            Me.MonthCalendar1.FirstDayOfWeek = Day.Thursday
        ElseIf upperStr = "FRIDAY" Then
            Me.MonthCalendar1.FirstDayOfWeek = Day.Friday
        ElseIf upperStr = "SATURDAY" Then
            Me.MonthCalendar1.FirstDayOfWeek = Day.Saturday
        ElseIf upperStr = "SUNDAY" Then
            Me.MonthCalendar1.FirstDayOfWeek = Day.Sunday
        End If
    End Sub
    Private Sub MonthCalendar1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        Label1.Text = "Selected: " & MonthCalendar1.SelectionStart.ToShortDateString & DateTimePicker1.Value.ToString(" hh:mm tt")
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Label1.Text = "Selected: " & MonthCalendar1.SelectionStart.ToShortDateString & DateTimePicker1.Value.ToString(" hh:mm tt")
    End Sub
End Class
