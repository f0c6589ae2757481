' Declares the fields that hold a Windows Forms window's controls and disposes of the form's
' component container when the window is closed. The constructor has to run InitializeComponent
' first so that these fields point at live controls before any other setup code uses them. The
' Dispose override frees the container's components before handing off to the base form, and the
' one non-control field is a Boolean flag kept for the life of the form.
Imports System.Data.SqlClient
Imports System.Windows.Forms.CheckBox
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Forms
Imports qlib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmScheduledSMS
  Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Anything that touches the controls belongs after the InitializeComponent call, because the
    ''' control fields stay Nothing until that call has run.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Dim at class level makes this field Private, so only code in this partial class can read or
    ''' change it; it starts as False for every new form instance.
    ''' </summary>
    Dim logTextFormChanged As Boolean = False

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The Finally block ensures the base form is disposed even if disposing the component
    ' container throws.
    Try
      ' Managed components are freed only on an explicit Dispose (disposing True), not during
      ' finalization, and only when the container was actually created.
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      ' This call passes the same disposing flag on, so the base Form releases its window handle
      ' and child controls as well.
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' WithEvents lets event handlers bind to these controls through Handles clauses; assigning a new
  ''' control to the field moves those handlers to the new object. The numbered check boxes run from
  ''' chk5 to chk24, twenty in all, declared in descending blocks.
  ''' </summary>
  Friend WithEvents chk8 As System.Windows.Forms.CheckBox
  Friend WithEvents chk7 As System.Windows.Forms.CheckBox
  Friend WithEvents chk6 As System.Windows.Forms.CheckBox
  Friend WithEvents chk5 As System.Windows.Forms.CheckBox
  Friend WithEvents chk24 As System.Windows.Forms.CheckBox
  Friend WithEvents chk23 As System.Windows.Forms.CheckBox
  Friend WithEvents chk22 As System.Windows.Forms.CheckBox
  Friend WithEvents chk21 As System.Windows.Forms.CheckBox
  Friend WithEvents chk20 As System.Windows.Forms.CheckBox
  Friend WithEvents chk19 As System.Windows.Forms.CheckBox
  Friend WithEvents chk18 As System.Windows.Forms.CheckBox
  Friend WithEvents chk17 As System.Windows.Forms.CheckBox
  Friend WithEvents chk16 As System.Windows.Forms.CheckBox
  Friend WithEvents chk15 As System.Windows.Forms.CheckBox
  Friend WithEvents chk14 As System.Windows.Forms.CheckBox
  Friend WithEvents chk13 As System.Windows.Forms.CheckBox
  Friend WithEvents chk12 As System.Windows.Forms.CheckBox
  Friend WithEvents chk11 As System.Windows.Forms.CheckBox
  Friend WithEvents chk10 As System.Windows.Forms.CheckBox
  Friend WithEvents chk9 As System.Windows.Forms.CheckBox
  Friend WithEvents btnRefresh As System.Windows.Forms.Button
  Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
  Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
  ''' <summary>
  ''' The date text boxes are declared next to a copy button and a label in each of the four group
  ''' boxes that follow.
  ''' </summary>
  Friend WithEvents txtCarStoppedLogsDate As System.Windows.Forms.TextBox
  Friend WithEvents btnCopyCarStoppedLogsToServer As System.Windows.Forms.Button
  Friend WithEvents Label21 As System.Windows.Forms.Label
  Friend WithEvents chkWhereOk As System.Windows.Forms.CheckBox
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents txtLandMarkDate As System.Windows.Forms.TextBox
  Friend WithEvents btnCopyLandMarkFromServerToLocal As System.Windows.Forms.Button
  Friend WithEvents Label16 As System.Windows.Forms.Label
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents txtGPSUserDate As System.Windows.Forms.TextBox
  Friend WithEvents btnCopyGPSUserfromServerToLocalDB As System.Windows.Forms.Button
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
  Friend WithEvents txtCarsDate As System.Windows.Forms.TextBox
  Friend WithEvents btnCopyCarsFromServerToLocal As System.Windows.Forms.Button
  Friend WithEvents Label15 As System.Windows.Forms.Label
  Friend WithEvents Label17 As System.Windows.Forms.Label
  Friend WithEvents Label18 As System.Windows.Forms.Label
  Friend WithEvents chkRemoteAccess As System.Windows.Forms.CheckBox
  Friend WithEvents Label19 As System.Windows.Forms.Label
  Friend WithEvents txtServerDB As System.Windows.Forms.TextBox
  Friend WithEvents Label20 As System.Windows.Forms.Label
  Friend WithEvents txtLocalDB As System.Windows.Forms.TextBox
  Friend WithEvents lblSystemMessage As System.Windows.Forms.Label
  Friend WithEvents btnSendSMSNow As System.Windows.Forms.Button
  Friend WithEvents Label22 As System.Windows.Forms.Label
  Friend WithEvents txtPhone_Network As System.Windows.Forms.TextBox
  Friend WithEvents txtCoveredHours As System.Windows.Forms.TextBox
  Friend WithEvents chkActivate As System.Windows.Forms.CheckBox
  Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
  Friend WithEvents txtLogs As System.Windows.Forms.TextBox
  Friend WithEvents Label23 As System.Windows.Forms.Label
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  ''' <summary>
  ''' A NumericUpDown returns its Value as a Decimal, so code that reads nudTextLogs or
  ''' nudSendMinute as an integer has to convert it.
  ''' </summary>
  Friend WithEvents nudTextLogs As System.Windows.Forms.NumericUpDown
  Friend WithEvents Panel6 As System.Windows.Forms.Panel
  Friend WithEvents Label26 As System.Windows.Forms.Label
  Friend WithEvents nudSendMinute As System.Windows.Forms.NumericUpDown
  Friend WithEvents Panel5 As System.Windows.Forms.Panel
  Friend WithEvents Label24 As System.Windows.Forms.Label
  Friend WithEvents Panel7 As System.Windows.Forms.Panel
  Friend WithEvents Label25 As System.Windows.Forms.Label
  Friend WithEvents txtID As System.Windows.Forms.TextBox
  Friend WithEvents Label27 As System.Windows.Forms.Label
  Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
  Friend WithEvents Label28 As System.Windows.Forms.Label
  Friend WithEvents btnShowSQL As System.Windows.Forms.Button
  Friend WithEvents btnShowResult As System.Windows.Forms.Button
  Friend WithEvents txtTest As System.Windows.Forms.TextBox
  Friend WithEvents btnRefreshdgUser As System.Windows.Forms.Button

End Class
