Imports System.Data.SqlClient
Imports System.Reflection
Imports ScheduledSMS

''' <summary>
''' What the tests share: the program's own settings and forms, the two databases behind the
''' SQL Server stand-in, and an answer to every modal box so that none hangs the run.
''' </summary>
Public Module Support
    Private settingsOpened As Boolean

    ''' <summary>
    ''' The program's settings, read from and saved over its own ScheduledSMS.exe.config: Mono's
    ''' settings provider takes the configuration of the entry program, which here is the test runner.
    ''' </summary>
    Friend ReadOnly Property Settings As Global.ScheduledSMS.My.MySettings
        Get
            Dim programSettings As Global.ScheduledSMS.My.MySettings = Global.ScheduledSMS.My.MySettings.Default
            If Not settingsOpened Then
                Dim provider As Object = programSettings.Providers("LocalFileSettingsProvider")
                Dim files As Object = provider.GetType.GetField("impl", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(provider)
                CallPrivate(files, "CreateExeMap")
                files.GetType.GetField("exeMapCurrent", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(files).ExeConfigFilename = GetType(mdiForm).Assembly.Location & ".config"
                programSettings.Reload()
                settingsOpened = True
            End If
            Return programSettings
        End Get
    End Property

    Public ReadOnly Property ServerDB As String
        Get
            Return Settings.ConnectionString
        End Get
    End Property

    Public ReadOnly Property LocalDB As String
        Get
            Return Settings.ConnectionStringLocalDB
        End Get
    End Property

    ''' <summary>Runs SQL whose values are @p0, @p1 ... in order.</summary>
    Private Function Command(ByVal cs As String, ByVal sql As String, ByVal values() As Object) As SqlCommand
        Dim cmd As New SqlCommand(sql, New SqlConnection(cs))
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i.ToString, If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    Public Function Exec(ByVal cs As String, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Using cmd As SqlCommand = Command(cs, sql, values), conn As SqlConnection = cmd.Connection
            conn.Open()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function Rows(ByVal cs As String, ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim table As New DataTable
        Using cmd As SqlCommand = Command(cs, sql, values), adapter As New SqlDataAdapter(cmd)
            adapter.Fill(table)
        End Using
        Return table
    End Function

    Public Function Scalar(ByVal cs As String, ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Dim table As DataTable = Rows(cs, sql, values)
        Return If(table.Rows.Count = 0, Nothing, table.Rows(0)(0))
    End Function

    ''' <summary>Calls a form's event handler as its control would.</summary>
    Public Sub Raise(ByVal target As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        CallPrivate(target, handler, Nothing, If(e, EventArgs.Empty))
    End Sub

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim method As MethodInfo = target.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static)
        Try
            Return method.Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Private mainWindow As ScheduledSMS.mdiForm

    ''' <summary>The main window as the program starts it: both connection dialogs are answered OK.</summary>
    Public Function MainForm() As ScheduledSMS.mdiForm
        If mainWindow Is Nothing Then
            Settings.Reload() ' the program's configuration, opened before its window reads it
            mainWindow = Global.ScheduledSMS.My.MyProject.Forms.mdiForm
            Using closer As New ModalAnswer(Function(f)
                                                CType(f, frmConnectionString).OK_Button.PerformClick()
                                                Return DialogResult.OK
                                            End Function)
                mainWindow.Show()
            End Using
        End If
        Return mainWindow
    End Function

    ''' <summary>Opens a form from the menu's LoadForm, as an MDI child of the main window.</summary>
    Public Function OpenForm(Of T As Form)(ByVal name As String) As T
        Dim main As ScheduledSMS.mdiForm = MainForm()
        For Each child In main.MdiChildren
            child.Close()
        Next
        ScheduledSMS.LoadForm(main, name)
        Return main.MdiChildren.OfType(Of T).Single
    End Function
End Module

''' <summary>
''' While it lives, every modal form that opens is answered at once: its text is kept and the
''' answer function chooses the result (it may set the dialog's controls first).
''' </summary>
Public Class ModalAnswer
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly answer As Func(Of Form, DialogResult)
    Private ReadOnly seen As New HashSet(Of Form)
    Private WithEvents timer As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal answer As Func(Of Form, DialogResult) = Nothing)
        Me.answer = If(answer, Function(f) DialogResult.Cancel)
        timer.Start()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            ' A dialog is answered on the tick after the one that first sees it, once its Load has run.
            If Not f.Modal OrElse seen.Add(f) Then Continue For
            Dim field As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Texts.Add(If(field IsNot Nothing, CStr(field.GetValue(f)), f.Text))
            f.DialogResult = answer(f)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
