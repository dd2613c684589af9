' Declares menu, status bar, dialog and printing controls for a parameters form, plus seven flags
' that a Closing handler clears while also disabling MenuItem5.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class frmParameters543
	Inherits System.Windows.Forms.Form

#Region "Friend Menu Controls"
	''' <summary>
	''' WithEvents lets these controls' events be bound with Handles clauses, and Friend makes them
	''' reachable from the rest of the assembly.
	''' </summary>
	Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
	Friend WithEvents sbpProgressBar As System.Windows.Forms.StatusBarPanel
	Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
	Friend WithEvents sbpComNo As System.Windows.Forms.StatusBarPanel
	Friend WithEvents sbr As System.Windows.Forms.StatusBar
	Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
	Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
	Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
#End Region


	''' <summary>
	''' These seven flags are all reset to False in frmParameters_Closing; a flag added here must be
	''' cleared there too to keep that reset complete.
	''' </summary>
	Private showPGMParam As Boolean
	Private showFactoryParam As Boolean
	Private showStringParam As Boolean
	Private showSensorParam As Boolean
	Private showOperatingParam As Boolean
	Private showInputRelayParam As Boolean
	Private showWeeklySchedule As Boolean


    ''' <summary>
    ''' Closing fires before the form closes and can be cancelled; this handler never sets e.Cancel,
    ''' so if another handler cancels, the flags and MenuItem5 stay cleared.
    ''' </summary>
    Private Sub frmParameters_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False
    End Sub

End Class
