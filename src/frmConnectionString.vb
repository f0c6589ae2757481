''' <summary>
''' Edits one stored connection string in a dialog. On load the text box is filled from
''' StoredConnectionString, and OK writes the text back through that same property, saves the
''' application settings and closes with OK. Cancel closes with Cancel and stores nothing. Because
''' the property is overridable, a derived form can point both the reading and the saving at another
''' setting.
''' </summary>
Public Class frmConnectionString

    ''' <summary>
    ''' The connection string this dialog shows and stores: the server database's.
    ''' </summary>
    Protected Overridable Property StoredConnectionString() As String
        Get
            Return My.Settings.ConnectionString
        End Get
        Set(ByVal value As String)
            My.Settings.ConnectionString = value
        End Set
    End Property

    Private Sub frmConnectionString_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtConnectionString.Text = StoredConnectionString
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        StoredConnectionString = txtConnectionString.Text
        My.Settings.Save()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
