' Serves as the main window: on load it waits on two modal dialogs, frmConnectionString then
' frmLocalDBConnection, and then scans network adapters for a gateway address. Each menu handler
' passes this form and a form name to LoadForm. The nested GlobalVariables class holds
' process-wide flags and connection strings, and the Libraries menu reads one of those flags.
Imports System.Net.NetworkInformation
Imports System.Windows

Public Class mdiForm
    Private Sub mdiForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ""
        Dim frmString As New frmConnectionString
        ' ShowDialog blocks, so the second dialog opens only after this one closes, and the
        ' gateway scan runs only after both.
        frmString.ShowDialog()

        Dim newfrmLocalDBConnection As New frmLocalDBConnection
        newfrmLocalDBConnection.ShowDialog()

        Dim nics As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
        Dim ipProperties As IPInterfaceProperties = Nothing
        Dim gateways As GatewayIPAddressInformationCollection = Nothing
        Dim currGatewayAddr As String = ""
        For Each adapter As NetworkInterface In nics
            ipProperties = adapter.GetIPProperties()
            gateways = ipProperties.GatewayAddresses
            For Each gateway As GatewayIPAddressInformation In gateways
                If gateway.Address.ToString() <> "0.0.0.0" Then
                    currGatewayAddr = gateway.Address.ToString()
                End If
            Next gateway
        Next adapter

    End Sub

    Private Sub DriverToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverToolStripMenuItem.Click
        LoadForm(Me, "frmLibraryDriver")

    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        LoadForm(Me, "frmOptions")
    End Sub

    Private Sub CategoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CategoryToolStripMenuItem.Click
        LoadForm(Me, "frmLibraryCategory")
    End Sub

    Private Sub LibrariesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LibrariesToolStripMenuItem.Click
        ' The flag is re-read on each Libraries click, so a change to logShowCategoryMenu shows
        ' the next time that menu opens.
        CategoryToolStripMenuItem.Visible = mdiForm.GlobalVariables.logShowCategoryMenu

    End Sub

    Private Sub TabularToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabularToolStripMenuItem.Click
        LoadForm(Me, "frmTabularDataEntry")

    End Sub

    Private Sub GroupingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupingToolStripMenuItem.Click
        LoadForm(Me, "frmGrouping")
    End Sub

    Private Sub SchedulerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchedulerToolStripMenuItem.Click
        LoadForm(Me, "frmScheduler")
    End Sub

    Private Sub ScheduledSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScheduledSMS.Click
        LoadForm(Me, "frmScheduledSMS")
    End Sub

    ''' <summary>
    ''' The fields are Shared, so one copy exists per process. The two initialised flags start False
    ''' and the strings are Nothing until assigned.
    ''' </summary>
    Public Class GlobalVariables
        Public Shared logShowCategoryMenu As Boolean = False
        Public Shared logAdminActivated As Boolean = False
        Public Shared STRConnectionStringBridge As String
        Public Shared STRConnectionStringFleet As String
        Public Shared ConnectionStringLocalDB As String
        Public Shared insideGalvelioNetwork As Boolean
        Public Shared strUserName As String
        Public Shared strPassword As String
        Public Shared LOGRemoteAccess As Boolean
    End Class

End Class
