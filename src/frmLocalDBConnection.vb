''' <summary>
''' The connection dialog of the local database. The scheduler forms read the stored string from
''' mdiForm.GlobalVariables as well.
''' </summary>
Public Class frmLocalDBConnection
    Inherits frmConnectionString

    Public Sub New()
        MyBase.New()
        Me.Text = "Local Database Connection"
    End Sub

    Protected Overrides Property StoredConnectionString() As String
        Get
            Return My.Settings.ConnectionStringLocalDB
        End Get
        Set(ByVal value As String)
            My.Settings.ConnectionStringLocalDB = value
        End Set
    End Property

    Private Sub frmLocalDBConnection_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        mdiForm.GlobalVariables.ConnectionStringLocalDB = My.Settings.ConnectionStringLocalDB
        mdiForm.GlobalVariables.STRConnectionStringFleet = My.Settings.ConnectionStringLocalDB
    End Sub
End Class
