<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiForm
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DataEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScheduledSMS = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabularToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LibrariesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransactionTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DriverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScheduleAlertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchedulerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoppingListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GalvelioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblRightPosition = New System.Windows.Forms.Label()
        Me.lblLoading = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDisconnected = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataEntryToolStripMenuItem, Me.LibrariesToolStripMenuItem, Me.ScheduleAlertToolStripMenuItem, Me.ReportsToolStripMenuItem, Me.SettingsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1169, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DataEntryToolStripMenuItem
        '
        Me.DataEntryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScheduledSMS, Me.MultiToolStripMenuItem, Me.TabularToolStripMenuItem})
        Me.DataEntryToolStripMenuItem.Name = "DataEntryToolStripMenuItem"
        Me.DataEntryToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.DataEntryToolStripMenuItem.Text = "&File"
        '
        'ScheduledSMS
        '
        Me.ScheduledSMS.Name = "ScheduledSMS"
        Me.ScheduledSMS.Size = New System.Drawing.Size(152, 22)
        Me.ScheduledSMS.Text = "&ScheduledSMS"
        '
        'MultiToolStripMenuItem
        '
        Me.MultiToolStripMenuItem.Name = "MultiToolStripMenuItem"
        Me.MultiToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MultiToolStripMenuItem.Text = "Multiple Taxi"
        '
        'TabularToolStripMenuItem
        '
        Me.TabularToolStripMenuItem.Name = "TabularToolStripMenuItem"
        Me.TabularToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.TabularToolStripMenuItem.Text = "Tabular"
        '
        'LibrariesToolStripMenuItem
        '
        Me.LibrariesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransactionTypeToolStripMenuItem, Me.DriverToolStripMenuItem, Me.CategoryToolStripMenuItem, Me.GroupingToolStripMenuItem})
        Me.LibrariesToolStripMenuItem.Name = "LibrariesToolStripMenuItem"
        Me.LibrariesToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.LibrariesToolStripMenuItem.Text = "&Libraries"
        '
        'TransactionTypeToolStripMenuItem
        '
        Me.TransactionTypeToolStripMenuItem.Name = "TransactionTypeToolStripMenuItem"
        Me.TransactionTypeToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.TransactionTypeToolStripMenuItem.Text = "&TransactionType"
        '
        'DriverToolStripMenuItem
        '
        Me.DriverToolStripMenuItem.Name = "DriverToolStripMenuItem"
        Me.DriverToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.DriverToolStripMenuItem.Text = "&Driver"
        '
        'CategoryToolStripMenuItem
        '
        Me.CategoryToolStripMenuItem.Name = "CategoryToolStripMenuItem"
        Me.CategoryToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.CategoryToolStripMenuItem.Text = "&Category"
        Me.CategoryToolStripMenuItem.Visible = False
        '
        'GroupingToolStripMenuItem
        '
        Me.GroupingToolStripMenuItem.Name = "GroupingToolStripMenuItem"
        Me.GroupingToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.GroupingToolStripMenuItem.Text = "&Grouping"
        '
        'ScheduleAlertToolStripMenuItem
        '
        Me.ScheduleAlertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SchedulerToolStripMenuItem, Me.AlertToolStripMenuItem})
        Me.ScheduleAlertToolStripMenuItem.Name = "ScheduleAlertToolStripMenuItem"
        Me.ScheduleAlertToolStripMenuItem.Size = New System.Drawing.Size(97, 20)
        Me.ScheduleAlertToolStripMenuItem.Text = "&Schedule/Alert"
        '
        'SchedulerToolStripMenuItem
        '
        Me.SchedulerToolStripMenuItem.Name = "SchedulerToolStripMenuItem"
        Me.SchedulerToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.SchedulerToolStripMenuItem.Text = "&Scheduler"
        '
        'AlertToolStripMenuItem
        '
        Me.AlertToolStripMenuItem.Name = "AlertToolStripMenuItem"
        Me.AlertToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.AlertToolStripMenuItem.Text = "&Alert"
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TestToolStripMenuItem, Me.TestToolStripMenuItem1, Me.Report4ToolStripMenuItem, Me.ShoppingListToolStripMenuItem})
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.ReportsToolStripMenuItem.Text = "Reports"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.TestToolStripMenuItem.Text = "SMS"
        '
        'TestToolStripMenuItem1
        '
        Me.TestToolStripMenuItem1.Name = "TestToolStripMenuItem1"
        Me.TestToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.TestToolStripMenuItem1.Text = "Cars"
        '
        'Report4ToolStripMenuItem
        '
        Me.Report4ToolStripMenuItem.Name = "Report4ToolStripMenuItem"
        Me.Report4ToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.Report4ToolStripMenuItem.Text = "WeeklySummary"
        '
        'ShoppingListToolStripMenuItem
        '
        Me.ShoppingListToolStripMenuItem.Name = "ShoppingListToolStripMenuItem"
        Me.ShoppingListToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ShoppingListToolStripMenuItem.Text = "Shopping List"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdminToolStripMenuItem, Me.UploadToolStripMenuItem, Me.DownloadToolStripMenuItem, Me.GalvelioToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'AdminToolStripMenuItem
        '
        Me.AdminToolStripMenuItem.Name = "AdminToolStripMenuItem"
        Me.AdminToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.AdminToolStripMenuItem.Text = "Admin"
        '
        'UploadToolStripMenuItem
        '
        Me.UploadToolStripMenuItem.Name = "UploadToolStripMenuItem"
        Me.UploadToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.UploadToolStripMenuItem.Text = "Upload"
        '
        'DownloadToolStripMenuItem
        '
        Me.DownloadToolStripMenuItem.Name = "DownloadToolStripMenuItem"
        Me.DownloadToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.DownloadToolStripMenuItem.Text = "Download"
        '
        'GalvelioToolStripMenuItem
        '
        Me.GalvelioToolStripMenuItem.Name = "GalvelioToolStripMenuItem"
        Me.GalvelioToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.GalvelioToolStripMenuItem.Text = "Galvelio"
        Me.GalvelioToolStripMenuItem.Visible = False
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'lblRightPosition
        '
        Me.lblRightPosition.AutoSize = True
        Me.lblRightPosition.Location = New System.Drawing.Point(1006, 24)
        Me.lblRightPosition.Name = "lblRightPosition"
        Me.lblRightPosition.Size = New System.Drawing.Size(39, 13)
        Me.lblRightPosition.TabIndex = 9
        Me.lblRightPosition.Text = "Label1"
        Me.lblRightPosition.Visible = False
        '
        'lblLoading
        '
        Me.lblLoading.AutoSize = True
        Me.lblLoading.BackColor = System.Drawing.Color.DarkGray
        Me.lblLoading.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoading.ForeColor = System.Drawing.Color.Lime
        Me.lblLoading.Location = New System.Drawing.Point(403, 156)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(289, 29)
        Me.lblLoading.TabIndex = 11
        Me.lblLoading.Text = "Loading, Please wait . . ."
        Me.lblLoading.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 642)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1169, 22)
        Me.StatusStrip1.TabIndex = 13
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'lblDisconnected
        '
        Me.lblDisconnected.AutoSize = True
        Me.lblDisconnected.BackColor = System.Drawing.Color.DarkGray
        Me.lblDisconnected.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisconnected.ForeColor = System.Drawing.Color.Lime
        Me.lblDisconnected.Location = New System.Drawing.Point(990, 47)
        Me.lblDisconnected.Name = "lblDisconnected"
        Me.lblDisconnected.Size = New System.Drawing.Size(167, 29)
        Me.lblDisconnected.TabIndex = 15
        Me.lblDisconnected.Text = "Disconnected"
        Me.lblDisconnected.Visible = False
        '
        'mdiForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1169, 664)
        Me.Controls.Add(Me.lblDisconnected)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblLoading)
        Me.Controls.Add(Me.lblRightPosition)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "mdiForm"
        Me.Text = "Scheduled SMS"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents DataEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScheduledSMS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblRightPosition As System.Windows.Forms.Label
    Friend WithEvents LibrariesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransactionTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblLoading As System.Windows.Forms.Label
    Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDisconnected As System.Windows.Forms.Label
    Friend WithEvents UploadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DriverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GalvelioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabularToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Report4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScheduleAlertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchedulerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShoppingListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
