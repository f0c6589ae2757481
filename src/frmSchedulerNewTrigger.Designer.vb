<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSchedulerNewTrigger
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rdoMonthly = New System.Windows.Forms.RadioButton()
        Me.rdoDaily = New System.Windows.Forms.RadioButton()
        Me.rdoWeekly = New System.Windows.Forms.RadioButton()
        Me.rdoOneTime = New System.Windows.Forms.RadioButton()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.dtpStart = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlMonthly = New System.Windows.Forms.Panel()
        Me.clbWeekDays = New System.Windows.Forms.CheckedListBox()
        Me.clbNthDays = New System.Windows.Forms.CheckedListBox()
        Me.cboWeekdays = New System.Windows.Forms.ComboBox()
        Me.cboNthDays = New System.Windows.Forms.ComboBox()
        Me.clbMonths = New System.Windows.Forms.CheckedListBox()
        Me.clbDays = New System.Windows.Forms.CheckedListBox()
        Me.cboDays = New System.Windows.Forms.ComboBox()
        Me.rdoOnDay = New System.Windows.Forms.RadioButton()
        Me.rdoDays = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboMonths = New System.Windows.Forms.ComboBox()
        Me.pnlWeekly = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudRecurWeek = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkWednesday = New System.Windows.Forms.CheckBox()
        Me.chkSaturday = New System.Windows.Forms.CheckBox()
        Me.chkFriday = New System.Windows.Forms.CheckBox()
        Me.chkThursday = New System.Windows.Forms.CheckBox()
        Me.chkTuesday = New System.Windows.Forms.CheckBox()
        Me.chkMonday = New System.Windows.Forms.CheckBox()
        Me.chkSunday = New System.Windows.Forms.CheckBox()
        Me.pnlDaily = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudRecurDay = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkEnabled = New System.Windows.Forms.CheckBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtNextRunTime = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlMonthly.SuspendLayout()
        Me.pnlWeekly.SuspendLayout()
        CType(Me.nudRecurWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDaily.SuspendLayout()
        CType(Me.nudRecurDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rdoMonthly)
        Me.Panel1.Controls.Add(Me.rdoDaily)
        Me.Panel1.Controls.Add(Me.rdoWeekly)
        Me.Panel1.Controls.Add(Me.rdoOneTime)
        Me.Panel1.Location = New System.Drawing.Point(47, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(96, 124)
        Me.Panel1.TabIndex = 0
        '
        'rdoMonthly
        '
        Me.rdoMonthly.AutoSize = True
        Me.rdoMonthly.Location = New System.Drawing.Point(17, 86)
        Me.rdoMonthly.Name = "rdoMonthly"
        Me.rdoMonthly.Size = New System.Drawing.Size(62, 17)
        Me.rdoMonthly.TabIndex = 3
        Me.rdoMonthly.TabStop = True
        Me.rdoMonthly.Text = "&Monthly"
        Me.rdoMonthly.UseVisualStyleBackColor = True
        '
        'rdoDaily
        '
        Me.rdoDaily.AutoSize = True
        Me.rdoDaily.Location = New System.Drawing.Point(17, 40)
        Me.rdoDaily.Name = "rdoDaily"
        Me.rdoDaily.Size = New System.Drawing.Size(48, 17)
        Me.rdoDaily.TabIndex = 2
        Me.rdoDaily.TabStop = True
        Me.rdoDaily.Text = "&Daily"
        Me.rdoDaily.UseVisualStyleBackColor = True
        '
        'rdoWeekly
        '
        Me.rdoWeekly.AutoSize = True
        Me.rdoWeekly.Location = New System.Drawing.Point(17, 63)
        Me.rdoWeekly.Name = "rdoWeekly"
        Me.rdoWeekly.Size = New System.Drawing.Size(61, 17)
        Me.rdoWeekly.TabIndex = 1
        Me.rdoWeekly.TabStop = True
        Me.rdoWeekly.Text = "&Weekly"
        Me.rdoWeekly.UseVisualStyleBackColor = True
        '
        'rdoOneTime
        '
        Me.rdoOneTime.AutoSize = True
        Me.rdoOneTime.Location = New System.Drawing.Point(17, 17)
        Me.rdoOneTime.Name = "rdoOneTime"
        Me.rdoOneTime.Size = New System.Drawing.Size(67, 17)
        Me.rdoOneTime.TabIndex = 0
        Me.rdoOneTime.TabStop = True
        Me.rdoOneTime.Text = "&One time"
        Me.rdoOneTime.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlMonthly)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlWeekly)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlDaily)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(149, 9)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(591, 440)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtName)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(562, 29)
        Me.Panel3.TabIndex = 4
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(52, 4)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(507, 20)
        Me.txtName.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Name:"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txtNextRunTime)
        Me.Panel2.Controls.Add(Me.DateTimePicker2)
        Me.Panel2.Controls.Add(Me.dtpStart)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Location = New System.Drawing.Point(3, 38)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(562, 31)
        Me.Panel2.TabIndex = 2
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker2.Location = New System.Drawing.Point(255, 5)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.ShowUpDown = True
        Me.DateTimePicker2.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker2.TabIndex = 10
        Me.DateTimePicker2.Visible = False
        '
        'dtpStart
        '
        Me.dtpStart.Location = New System.Drawing.Point(52, 5)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(200, 20)
        Me.dtpStart.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Start:"
        '
        'pnlMonthly
        '
        Me.pnlMonthly.Controls.Add(Me.clbWeekDays)
        Me.pnlMonthly.Controls.Add(Me.clbNthDays)
        Me.pnlMonthly.Controls.Add(Me.cboWeekdays)
        Me.pnlMonthly.Controls.Add(Me.cboNthDays)
        Me.pnlMonthly.Controls.Add(Me.clbMonths)
        Me.pnlMonthly.Controls.Add(Me.clbDays)
        Me.pnlMonthly.Controls.Add(Me.cboDays)
        Me.pnlMonthly.Controls.Add(Me.rdoOnDay)
        Me.pnlMonthly.Controls.Add(Me.rdoDays)
        Me.pnlMonthly.Controls.Add(Me.Label1)
        Me.pnlMonthly.Controls.Add(Me.cboMonths)
        Me.pnlMonthly.Location = New System.Drawing.Point(3, 75)
        Me.pnlMonthly.Name = "pnlMonthly"
        Me.pnlMonthly.Size = New System.Drawing.Size(562, 240)
        Me.pnlMonthly.TabIndex = 0
        Me.pnlMonthly.Visible = False
        '
        'clbWeekDays
        '
        Me.clbWeekDays.CheckOnClick = True
        Me.clbWeekDays.FormattingEnabled = True
        Me.clbWeekDays.Items.AddRange(New Object() {"<Select all days>", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Sunday"})
        Me.clbWeekDays.Location = New System.Drawing.Point(185, 76)
        Me.clbWeekDays.Name = "clbWeekDays"
        Me.clbWeekDays.Size = New System.Drawing.Size(111, 124)
        Me.clbWeekDays.TabIndex = 10
        Me.clbWeekDays.Visible = False
        '
        'clbNthDays
        '
        Me.clbNthDays.CheckOnClick = True
        Me.clbNthDays.FormattingEnabled = True
        Me.clbNthDays.Items.AddRange(New Object() {"First", "Second", "Third", "Fourth", "Last"})
        Me.clbNthDays.Location = New System.Drawing.Point(78, 76)
        Me.clbNthDays.Name = "clbNthDays"
        Me.clbNthDays.Size = New System.Drawing.Size(101, 79)
        Me.clbNthDays.TabIndex = 9
        Me.clbNthDays.Visible = False
        '
        'cboWeekdays
        '
        Me.cboWeekdays.Enabled = False
        Me.cboWeekdays.FormattingEnabled = True
        Me.cboWeekdays.Location = New System.Drawing.Point(185, 58)
        Me.cboWeekdays.Name = "cboWeekdays"
        Me.cboWeekdays.Size = New System.Drawing.Size(111, 21)
        Me.cboWeekdays.TabIndex = 8
        '
        'cboNthDays
        '
        Me.cboNthDays.Enabled = False
        Me.cboNthDays.FormattingEnabled = True
        Me.cboNthDays.Location = New System.Drawing.Point(78, 58)
        Me.cboNthDays.Name = "cboNthDays"
        Me.cboNthDays.Size = New System.Drawing.Size(101, 21)
        Me.cboNthDays.TabIndex = 7
        '
        'clbMonths
        '
        Me.clbMonths.CheckOnClick = True
        Me.clbMonths.FormattingEnabled = True
        Me.clbMonths.Items.AddRange(New Object() {"<Select All Months>", "January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.clbMonths.Location = New System.Drawing.Point(78, 24)
        Me.clbMonths.Name = "clbMonths"
        Me.clbMonths.Size = New System.Drawing.Size(149, 199)
        Me.clbMonths.TabIndex = 0
        Me.clbMonths.Visible = False
        '
        'clbDays
        '
        Me.clbDays.CheckOnClick = True
        Me.clbDays.ColumnWidth = 45
        Me.clbDays.FormattingEnabled = True
        Me.clbDays.HorizontalExtent = 3
        Me.clbDays.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "Last"})
        Me.clbDays.Location = New System.Drawing.Point(78, 50)
        Me.clbDays.MultiColumn = True
        Me.clbDays.Name = "clbDays"
        Me.clbDays.Size = New System.Drawing.Size(336, 79)
        Me.clbDays.TabIndex = 2
        Me.clbDays.Visible = False
        '
        'cboDays
        '
        Me.cboDays.Enabled = False
        Me.cboDays.FormattingEnabled = True
        Me.cboDays.Location = New System.Drawing.Point(78, 31)
        Me.cboDays.Name = "cboDays"
        Me.cboDays.Size = New System.Drawing.Size(336, 21)
        Me.cboDays.TabIndex = 6
        '
        'rdoOnDay
        '
        Me.rdoOnDay.AutoSize = True
        Me.rdoOnDay.Location = New System.Drawing.Point(12, 59)
        Me.rdoOnDay.Name = "rdoOnDay"
        Me.rdoOnDay.Size = New System.Drawing.Size(42, 17)
        Me.rdoOnDay.TabIndex = 5
        Me.rdoOnDay.Text = "O&n:"
        Me.rdoOnDay.UseVisualStyleBackColor = True
        '
        'rdoDays
        '
        Me.rdoDays.AutoSize = True
        Me.rdoDays.Checked = True
        Me.rdoDays.Location = New System.Drawing.Point(12, 27)
        Me.rdoDays.Name = "rdoDays"
        Me.rdoDays.Size = New System.Drawing.Size(52, 17)
        Me.rdoDays.TabIndex = 4
        Me.rdoDays.TabStop = True
        Me.rdoDays.Text = "Da&ys:"
        Me.rdoDays.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Months:"
        '
        'cboMonths
        '
        Me.cboMonths.FormattingEnabled = True
        Me.cboMonths.Location = New System.Drawing.Point(78, 4)
        Me.cboMonths.Name = "cboMonths"
        Me.cboMonths.Size = New System.Drawing.Size(149, 21)
        Me.cboMonths.TabIndex = 1
        '
        'pnlWeekly
        '
        Me.pnlWeekly.Controls.Add(Me.Label3)
        Me.pnlWeekly.Controls.Add(Me.nudRecurWeek)
        Me.pnlWeekly.Controls.Add(Me.Label2)
        Me.pnlWeekly.Controls.Add(Me.chkWednesday)
        Me.pnlWeekly.Controls.Add(Me.chkSaturday)
        Me.pnlWeekly.Controls.Add(Me.chkFriday)
        Me.pnlWeekly.Controls.Add(Me.chkThursday)
        Me.pnlWeekly.Controls.Add(Me.chkTuesday)
        Me.pnlWeekly.Controls.Add(Me.chkMonday)
        Me.pnlWeekly.Controls.Add(Me.chkSunday)
        Me.pnlWeekly.Location = New System.Drawing.Point(3, 321)
        Me.pnlWeekly.Name = "pnlWeekly"
        Me.pnlWeekly.Size = New System.Drawing.Size(562, 80)
        Me.pnlWeekly.TabIndex = 1
        Me.pnlWeekly.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(149, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "weeks on:"
        '
        'nudRecurWeek
        '
        Me.nudRecurWeek.Location = New System.Drawing.Point(101, 0)
        Me.nudRecurWeek.Name = "nudRecurWeek"
        Me.nudRecurWeek.Size = New System.Drawing.Size(42, 20)
        Me.nudRecurWeek.TabIndex = 8
        Me.nudRecurWeek.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Recur every:"
        '
        'chkWednesday
        '
        Me.chkWednesday.AutoSize = True
        Me.chkWednesday.Location = New System.Drawing.Point(255, 28)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Size = New System.Drawing.Size(83, 17)
        Me.chkWednesday.TabIndex = 6
        Me.chkWednesday.Text = "&Wednesday"
        Me.chkWednesday.UseVisualStyleBackColor = True
        '
        'chkSaturday
        '
        Me.chkSaturday.AutoSize = True
        Me.chkSaturday.Location = New System.Drawing.Point(172, 51)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Size = New System.Drawing.Size(68, 17)
        Me.chkSaturday.TabIndex = 5
        Me.chkSaturday.Text = "S&aturday"
        Me.chkSaturday.UseVisualStyleBackColor = True
        '
        'chkFriday
        '
        Me.chkFriday.AutoSize = True
        Me.chkFriday.Location = New System.Drawing.Point(104, 51)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Size = New System.Drawing.Size(54, 17)
        Me.chkFriday.TabIndex = 4
        Me.chkFriday.Text = "&Friday"
        Me.chkFriday.UseVisualStyleBackColor = True
        '
        'chkThursday
        '
        Me.chkThursday.AutoSize = True
        Me.chkThursday.Location = New System.Drawing.Point(29, 51)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Size = New System.Drawing.Size(70, 17)
        Me.chkThursday.TabIndex = 3
        Me.chkThursday.Text = "T&hursday"
        Me.chkThursday.UseVisualStyleBackColor = True
        '
        'chkTuesday
        '
        Me.chkTuesday.AutoSize = True
        Me.chkTuesday.Location = New System.Drawing.Point(173, 28)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Size = New System.Drawing.Size(67, 17)
        Me.chkTuesday.TabIndex = 2
        Me.chkTuesday.Text = "&Tuesday"
        Me.chkTuesday.UseVisualStyleBackColor = True
        '
        'chkMonday
        '
        Me.chkMonday.AutoSize = True
        Me.chkMonday.Location = New System.Drawing.Point(101, 28)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Size = New System.Drawing.Size(64, 17)
        Me.chkMonday.TabIndex = 1
        Me.chkMonday.Text = "&Monday"
        Me.chkMonday.UseVisualStyleBackColor = True
        '
        'chkSunday
        '
        Me.chkSunday.AutoSize = True
        Me.chkSunday.Location = New System.Drawing.Point(29, 28)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Size = New System.Drawing.Size(62, 17)
        Me.chkSunday.TabIndex = 0
        Me.chkSunday.Text = "&Sunday"
        Me.chkSunday.UseVisualStyleBackColor = True
        '
        'pnlDaily
        '
        Me.pnlDaily.Controls.Add(Me.Label5)
        Me.pnlDaily.Controls.Add(Me.nudRecurDay)
        Me.pnlDaily.Controls.Add(Me.Label6)
        Me.pnlDaily.Location = New System.Drawing.Point(3, 407)
        Me.pnlDaily.Name = "pnlDaily"
        Me.pnlDaily.Size = New System.Drawing.Size(562, 29)
        Me.pnlDaily.TabIndex = 3
        Me.pnlDaily.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(149, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "day/s"
        '
        'nudRecurDay
        '
        Me.nudRecurDay.Location = New System.Drawing.Point(101, 0)
        Me.nudRecurDay.Name = "nudRecurDay"
        Me.nudRecurDay.Size = New System.Drawing.Size(42, 20)
        Me.nudRecurDay.TabIndex = 8
        Me.nudRecurDay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(27, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Recur every:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(141, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(2, 129)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " "
        '
        'chkEnabled
        '
        Me.chkEnabled.AutoSize = True
        Me.chkEnabled.Location = New System.Drawing.Point(47, 159)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(65, 17)
        Me.chkEnabled.TabIndex = 2
        Me.chkEnabled.Text = "&Enabled"
        Me.chkEnabled.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(620, 283)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "O&k"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(701, 283)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtNextRunTime
        '
        Me.txtNextRunTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNextRunTime.Location = New System.Drawing.Point(421, 5)
        Me.txtNextRunTime.Name = "txtNextRunTime"
        Me.txtNextRunTime.Size = New System.Drawing.Size(138, 20)
        Me.txtNextRunTime.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(382, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Next:"
        '
        'frmSchedulerNewTrigger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 312)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.chkEnabled)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSchedulerNewTrigger"
        Me.Text = "New Trigger"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlMonthly.ResumeLayout(False)
        Me.pnlMonthly.PerformLayout()
        Me.pnlWeekly.ResumeLayout(False)
        Me.pnlWeekly.PerformLayout()
        CType(Me.nudRecurWeek, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDaily.ResumeLayout(False)
        Me.pnlDaily.PerformLayout()
        CType(Me.nudRecurDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rdoMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDaily As System.Windows.Forms.RadioButton
    Friend WithEvents rdoWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOneTime As System.Windows.Forms.RadioButton
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlMonthly As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboMonths As System.Windows.Forms.ComboBox
    Friend WithEvents clbMonths As System.Windows.Forms.CheckedListBox
    Friend WithEvents rdoOnDay As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDays As System.Windows.Forms.RadioButton
    Friend WithEvents clbDays As System.Windows.Forms.CheckedListBox
    Friend WithEvents cboDays As System.Windows.Forms.ComboBox
    Friend WithEvents clbWeekDays As System.Windows.Forms.CheckedListBox
    Friend WithEvents clbNthDays As System.Windows.Forms.CheckedListBox
    Friend WithEvents cboWeekdays As System.Windows.Forms.ComboBox
    Friend WithEvents cboNthDays As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlWeekly As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nudRecurWeek As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkWednesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaturday As System.Windows.Forms.CheckBox
    Friend WithEvents chkFriday As System.Windows.Forms.CheckBox
    Friend WithEvents chkThursday As System.Windows.Forms.CheckBox
    Friend WithEvents chkTuesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkMonday As System.Windows.Forms.CheckBox
    Friend WithEvents chkSunday As System.Windows.Forms.CheckBox
    Friend WithEvents pnlDaily As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudRecurDay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNextRunTime As System.Windows.Forms.TextBox

End Class
