' Declares the main form's controls and components as Friend WithEvents fields: a menu, timers,
' two serial ports, list views with their column headers, group boxes, buttons and input boxes.
' Because each field is WithEvents, a method of the class can handle its events through a Handles
' clause, and assigning a new object to a field moves those handlers to it. Each field stays
' Nothing until an instance is assigned, so using one earlier raises a NullReferenceException.
#Region "Imports"
Imports System.Data.OleDb
Imports System.Threading
Imports ADODB
Imports ZALNOLIA.clsModule
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports System.Net.Sockets
Imports System.Environment
Imports System.Drawing.Color
Imports System.Security.Permissions

Imports Microsoft.Office.Interop
Imports TextBoxValidate
#End Region

#Region "frmMain"
Partial Public Class frmMain : Inherits System.Windows.Forms.Form

#Region "Fields"
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread through the message loop, so its handlers
    ''' can touch controls directly but freeze the form while they run.
    ''' </summary>
    Friend WithEvents tmrCallModems As System.Windows.Forms.Timer
    ''' <summary>
    ''' Unlike tmrCallModems, a System.Timers.Timer raises Elapsed on a thread-pool thread unless
    ''' SynchronizingObject is set, so handlers that update controls such as txtStatus or
    ''' ProgressBar1 must go through Invoke, and ticks can overlap when a handler outlasts the
    ''' interval.
    ''' </summary>
    Friend WithEvents tmrLogXML As System.Timers.Timer
    Friend WithEvents tmrRecieveData As System.Timers.Timer

    Friend WithEvents tmrInternetModem As System.Windows.Forms.Timer
    ''' <summary>
    ''' SerialPort raises DataReceived on a secondary thread, so the same Invoke rule applies to any
    ''' control it updates, and the port must be open before it is read or written.
    ''' </summary>
    Friend WithEvents SerialPortOne As System.IO.Ports.SerialPort
    Friend WithEvents tmrRS232 As System.Timers.Timer
    Friend WithEvents tmrReceiveAlarmModem As System.Windows.Forms.Timer
    ''' <summary>
    ''' A separate port object with its own name, settings and open state; a given COM port can be
    ''' held open by only one of the two at a time.
    ''' </summary>
    Friend WithEvents SerialPortTwo As System.IO.Ports.SerialPort
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeðiþtirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnProgramSettings As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMute As System.Windows.Forms.CheckBox
    Friend WithEvents btGaugePositioning As System.Windows.Forms.Button
    Friend WithEvents btnGaugeSelection As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnStartSoftware As Button
    Friend WithEvents GroupBox8 As GroupBox
    ''' <summary>
    ''' The four ColumnHeader fields that follow are this list's columns; each row's SubItems line
    ''' up with them by index.
    ''' </summary>
    Friend WithEvents lstGelenAramalar As ListView
    Friend WithEvents dataID1 As ColumnHeader
    Friend WithEvents siteID As ColumnHeader
    Friend WithEvents time As ColumnHeader
    Friend WithEvents alarm As ColumnHeader
    ''' <summary>
    ''' The headers from Id through GSM3Ara follow the same rule: a subitem's position, not its
    ''' name, picks its column, so inserting a header shifts every later value.
    ''' </summary>
    Friend WithEvents lstNoktalar As ListView
    Friend WithEvents Id As ColumnHeader
    Friend WithEvents cData As ColumnHeader
    Friend WithEvents sehir As ColumnHeader
    Friend WithEvents alan As ColumnHeader
    Friend WithEvents seri As ColumnHeader
    Friend WithEvents Site As ColumnHeader
    Friend WithEvents Telefon As ColumnHeader
    Friend WithEvents model As ColumnHeader
    Friend WithEvents Kurulus As ColumnHeader
    Friend WithEvents Santral As ColumnHeader
    Friend WithEvents aciklama As ColumnHeader
    Friend WithEvents durum As ColumnHeader
    Friend WithEvents PeryodikArama As ColumnHeader
    Friend WithEvents GSM1No As ColumnHeader
    Friend WithEvents GSM1Ara As ColumnHeader
    Friend WithEvents GSM2No As ColumnHeader
    Friend WithEvents GSM2Ara As ColumnHeader
    Friend WithEvents GSM3No As ColumnHeader
    Friend WithEvents GSM3Ara As ColumnHeader
    ''' <summary>
    ''' Despite its prefix this is a ListBox, so status lines are added to Items rather than
    ''' assigned to Text.
    ''' </summary>
    Friend WithEvents txtStatus As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnParamSettings2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpDownload As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnReport As System.Windows.Forms.Button
    Friend WithEvents txtCom As System.Windows.Forms.TextBox
    Friend WithEvents txtDevName As System.Windows.Forms.TextBox
    Friend WithEvents btnOpenPRM As System.Windows.Forms.Button
    Friend WithEvents btnWritetoDevice As System.Windows.Forms.Button
    Friend WithEvents btnLandMod As System.Windows.Forms.RadioButton
    Friend WithEvents grpModem As System.Windows.Forms.GroupBox
    Friend WithEvents ChkBoxArsiv As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpChanges As System.Windows.Forms.GroupBox
    Friend WithEvents btnTamam As Button
#End Region

End Class

#End Region 'Form
