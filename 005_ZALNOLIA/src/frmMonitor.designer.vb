Imports System.Timers
Imports System.Threading
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMonitor
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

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

    Friend WithEvents tmrUpdateGaugeValues As System.Windows.Forms.Timer
    Friend WithEvents NWVPRS As ZALNOLIA.AGauge
    Friend WithEvents lbl_NWVPRS As System.Windows.Forms.Label
    Private WithEvents mainsFrequency As ZALNOLIA.AGauge
    Public WithEvents lbl_mainsFrequency As System.Windows.Forms.Label
    Private WithEvents WT As ZALNOLIA.AGauge
    Public WithEvents lbl_WT As System.Windows.Forms.Label
    Public WithEvents lbl_OP As System.Windows.Forms.Label
    Private WithEvents OP As ZALNOLIA.AGauge
    Public WithEvents lbl_FL As System.Windows.Forms.Label
    Public WithEvents lbl_AV As System.Windows.Forms.Label
    Private WithEvents AV As ZALNOLIA.AGauge
    Private WithEvents FL As ZALNOLIA.AGauge
    Friend WithEvents boxAlarms As System.Windows.Forms.GroupBox
    Friend WithEvents txtAlarms As System.Windows.Forms.TextBox
    Friend WithEvents lbl_NWVPR As System.Windows.Forms.Label
    Friend WithEvents NWVPR As ZALNOLIA.AGauge
    Friend WithEvents lbl_appPower1 As System.Windows.Forms.Label
    Friend WithEvents appPower1 As ZALNOLIA.AGauge
    Friend WithEvents btnGaugeReport As System.Windows.Forms.Button
    Friend WithEvents gbx_NWVPR As ZALNOLIA.myGroupBox
    Friend WithEvents picBox_Gen As System.Windows.Forms.PictureBox
    Friend WithEvents picBox_Load As System.Windows.Forms.PictureBox
    Friend WithEvents picBox_Mains As System.Windows.Forms.PictureBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents gbx_NWVPRS As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_NWVPS As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_NWVPS As System.Windows.Forms.Label
    Friend WithEvents NWVPS As ZALNOLIA.AGauge
    Friend WithEvents gbx_NWVPST As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_NWVPST As System.Windows.Forms.Label
    Friend WithEvents NWVPST As ZALNOLIA.AGauge
    Friend WithEvents gbx_NWVPT As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_NWVPT As System.Windows.Forms.Label
    Friend WithEvents NWVPT As ZALNOLIA.AGauge
    Friend WithEvents gbx_NWVPTR As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_NWVPTR As System.Windows.Forms.Label
    Friend WithEvents NWVPTR As ZALNOLIA.AGauge
    Friend WithEvents gbx_GVPU As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_GVPU As System.Windows.Forms.Label
    Friend WithEvents GVPU As ZALNOLIA.AGauge
    Friend WithEvents gbx_GVPUV As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_GVPUV As System.Windows.Forms.Label
    Friend WithEvents GVPUV As ZALNOLIA.AGauge
    Friend WithEvents gbx_GCPU As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_GCPU As System.Windows.Forms.Label
    Friend WithEvents GCPU As ZALNOLIA.AGauge
    Friend WithEvents gbx_GVPV As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_GVPV As System.Windows.Forms.Label
    Friend WithEvents GVPV As ZALNOLIA.AGauge
    Friend WithEvents gbx_GVPVW As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_GVPVW As System.Windows.Forms.Label
    Friend WithEvents GVPVW As ZALNOLIA.AGauge
    Friend WithEvents gbx_GCPV As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_GCPV As System.Windows.Forms.Label
    Friend WithEvents GCPV As ZALNOLIA.AGauge
    Friend WithEvents gbx_GVPW As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_GVPW As System.Windows.Forms.Label
    Friend WithEvents GVPW As ZALNOLIA.AGauge
    Friend WithEvents gbx_GVPWU As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_GVPWU As System.Windows.Forms.Label
    Friend WithEvents GVPWU As ZALNOLIA.AGauge
    Friend WithEvents gbx_GCPW As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_GCPW As System.Windows.Forms.Label
    Friend WithEvents GCPW As ZALNOLIA.AGauge
    Friend WithEvents gbx_appPower1 As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_appPower2 As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_appPower2 As System.Windows.Forms.Label
    Friend WithEvents appPower2 As ZALNOLIA.AGauge
    Friend WithEvents gbx_appPower3 As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_appPower3 As System.Windows.Forms.Label
    Friend WithEvents appPower3 As ZALNOLIA.AGauge
    Friend WithEvents gbx_reacPower1 As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_reacPower1 As System.Windows.Forms.Label
    Friend WithEvents reacPower1 As ZALNOLIA.AGauge
    Friend WithEvents gbx_reacPower2 As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_reacPower2 As System.Windows.Forms.Label
    Friend WithEvents reacPower2 As ZALNOLIA.AGauge
    Friend WithEvents gbx_reacPower3 As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_reacPower3 As System.Windows.Forms.Label
    Friend WithEvents reacPower3 As ZALNOLIA.AGauge
    Friend WithEvents gbx_AV As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_FL As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_CanOpyTemp As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_WT As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_OP As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_OT As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_RPM As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_GKW As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_GKW As System.Windows.Forms.Label
    Friend WithEvents GKW As ZALNOLIA.AGauge
    Friend WithEvents gbx_EartCurrent As ZALNOLIA.myGroupBox
    Friend WithEvents lbl_EartCurrent As System.Windows.Forms.Label
    Friend WithEvents EartCurrent As ZALNOLIA.AGauge
    Friend WithEvents gbx_mainsFrequency As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_GF As ZALNOLIA.myGroupBox
    Friend WithEvents gbx_GTCP As ZALNOLIA.myGroupBox
    Friend WithEvents LineShape3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape5 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents picTest As System.Windows.Forms.PictureBox
    Friend WithEvents picRun As System.Windows.Forms.PictureBox
    Friend WithEvents picAuto As System.Windows.Forms.PictureBox
    Friend WithEvents picStop As System.Windows.Forms.PictureBox
    Friend WithEvents boxDigitalDate As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Date As System.Windows.Forms.TextBox
    Friend WithEvents boxDigitalClock As System.Windows.Forms.GroupBox
    Friend WithEvents txt_time As System.Windows.Forms.TextBox
    Friend WithEvents GTEH As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GTTSEH As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents GTTSD As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents LineShape8 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape7 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents OvalShape9 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents OvalShape8 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents OvalShape7 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents OvalShape6 As Microsoft.VisualBasic.PowerPacks.OvalShape

    Private isDesign As Boolean
    Private maxCurrentGauge As Integer
    Private maxPowerGauge As Integer
    Private maxEarthCurrentGauge As Integer
    Private dragging As Boolean
    Private beginX As Integer
    Private beginY As Integer
End Class
