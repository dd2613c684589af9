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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tmrUpdateGaugeValues = New System.Windows.Forms.Timer(Me.components)
        Me.gbx_NWVPR = New ZALNOLIA.myGroupBox
        Me.NWVPR = New ZALNOLIA.AGauge
        Me.lbl_NWVPR = New System.Windows.Forms.Label
        Me.gbx_NWVPS = New ZALNOLIA.myGroupBox
        Me.NWVPS = New ZALNOLIA.AGauge
        Me.lbl_NWVPS = New System.Windows.Forms.Label
        Me.gbx_NWVPT = New ZALNOLIA.myGroupBox
        Me.NWVPT = New ZALNOLIA.AGauge
        Me.lbl_NWVPT = New System.Windows.Forms.Label
        Me.gbx_NWVPRS = New ZALNOLIA.myGroupBox
        Me.NWVPRS = New ZALNOLIA.AGauge
        Me.lbl_NWVPRS = New System.Windows.Forms.Label
        Me.gbx_NWVPST = New ZALNOLIA.myGroupBox
        Me.NWVPST = New ZALNOLIA.AGauge
        Me.lbl_NWVPST = New System.Windows.Forms.Label
        Me.gbx_NWVPTR = New ZALNOLIA.myGroupBox
        Me.NWVPTR = New ZALNOLIA.AGauge
        Me.lbl_NWVPTR = New System.Windows.Forms.Label
        Me.gbx_mainsFrequency = New ZALNOLIA.myGroupBox
        Me.mainsFrequency = New ZALNOLIA.AGauge
        Me.lbl_mainsFrequency = New System.Windows.Forms.Label
        Me.gbx_GVPU = New ZALNOLIA.myGroupBox
        Me.GVPU = New ZALNOLIA.AGauge
        Me.lbl_GVPU = New System.Windows.Forms.Label
        Me.gbx_GVPV = New ZALNOLIA.myGroupBox
        Me.GVPV = New ZALNOLIA.AGauge
        Me.lbl_GVPV = New System.Windows.Forms.Label
        Me.gbx_GVPW = New ZALNOLIA.myGroupBox
        Me.GVPW = New ZALNOLIA.AGauge
        Me.lbl_GVPW = New System.Windows.Forms.Label
        Me.gbx_GVPUV = New ZALNOLIA.myGroupBox
        Me.GVPUV = New ZALNOLIA.AGauge
        Me.lbl_GVPUV = New System.Windows.Forms.Label
        Me.gbx_GVPVW = New ZALNOLIA.myGroupBox
        Me.GVPVW = New ZALNOLIA.AGauge
        Me.lbl_GVPVW = New System.Windows.Forms.Label
        Me.gbx_GVPWU = New ZALNOLIA.myGroupBox
        Me.GVPWU = New ZALNOLIA.AGauge
        Me.lbl_GVPWU = New System.Windows.Forms.Label
        Me.gbx_GF = New ZALNOLIA.myGroupBox
        Me.GF = New ZALNOLIA.AGauge
        Me.lbl_GF = New System.Windows.Forms.Label
        Me.gbx_GCPU = New ZALNOLIA.myGroupBox
        Me.GCPU = New ZALNOLIA.AGauge
        Me.lbl_GCPU = New System.Windows.Forms.Label
        Me.gbx_GCPV = New ZALNOLIA.myGroupBox
        Me.GCPV = New ZALNOLIA.AGauge
        Me.lbl_GCPV = New System.Windows.Forms.Label
        Me.gbx_GCPW = New ZALNOLIA.myGroupBox
        Me.GCPW = New ZALNOLIA.AGauge
        Me.lbl_GCPW = New System.Windows.Forms.Label
        Me.gbx_GKW = New ZALNOLIA.myGroupBox
        Me.GKW = New ZALNOLIA.AGauge
        Me.lbl_GKW = New System.Windows.Forms.Label
        Me.gbx_GTCP = New ZALNOLIA.myGroupBox
        Me.GTCP = New ZALNOLIA.AGauge
        Me.lbl_GTCP = New System.Windows.Forms.Label
        Me.gbx_EartCurrent = New ZALNOLIA.myGroupBox
        Me.EartCurrent = New ZALNOLIA.AGauge
        Me.lbl_EartCurrent = New System.Windows.Forms.Label
        Me.gbx_RPM = New ZALNOLIA.myGroupBox
        Me.RPM = New ZALNOLIA.AGauge
        Me.lbl_RPM = New System.Windows.Forms.Label
        Me.gbx_appPower1 = New ZALNOLIA.myGroupBox
        Me.appPower1 = New ZALNOLIA.AGauge
        Me.lbl_appPower1 = New System.Windows.Forms.Label
        Me.gbx_appPower2 = New ZALNOLIA.myGroupBox
        Me.appPower2 = New ZALNOLIA.AGauge
        Me.lbl_appPower2 = New System.Windows.Forms.Label
        Me.gbx_appPower3 = New ZALNOLIA.myGroupBox
        Me.appPower3 = New ZALNOLIA.AGauge
        Me.lbl_appPower3 = New System.Windows.Forms.Label
        Me.gbx_reacPower1 = New ZALNOLIA.myGroupBox
        Me.reacPower1 = New ZALNOLIA.AGauge
        Me.lbl_reacPower1 = New System.Windows.Forms.Label
        Me.gbx_reacPower2 = New ZALNOLIA.myGroupBox
        Me.reacPower2 = New ZALNOLIA.AGauge
        Me.lbl_reacPower2 = New System.Windows.Forms.Label
        Me.gbx_reacPower3 = New ZALNOLIA.myGroupBox
        Me.reacPower3 = New ZALNOLIA.AGauge
        Me.lbl_reacPower3 = New System.Windows.Forms.Label
        Me.gbx_AV = New ZALNOLIA.myGroupBox
        Me.AV = New ZALNOLIA.AGauge
        Me.lbl_AV = New System.Windows.Forms.Label
        Me.gbx_WT = New ZALNOLIA.myGroupBox
        Me.WT = New ZALNOLIA.AGauge
        Me.lbl_WT = New System.Windows.Forms.Label
        Me.gbx_OP = New ZALNOLIA.myGroupBox
        Me.OP = New ZALNOLIA.AGauge
        Me.lbl_OP = New System.Windows.Forms.Label
        Me.gbx_OT = New ZALNOLIA.myGroupBox
        Me.OT = New ZALNOLIA.AGauge
        Me.lbl_OT = New System.Windows.Forms.Label
        Me.gbx_FL = New ZALNOLIA.myGroupBox
        Me.FL = New ZALNOLIA.AGauge
        Me.lbl_FL = New System.Windows.Forms.Label
        Me.gbx_CanOpyTemp = New ZALNOLIA.myGroupBox
        Me.CanOpyTemp = New ZALNOLIA.AGauge
        Me.lbl_CanopyTemp = New System.Windows.Forms.Label
        Me.boxAlarms = New System.Windows.Forms.GroupBox
        Me.txtAlarms = New System.Windows.Forms.TextBox
        Me.boxDigitalDate = New System.Windows.Forms.GroupBox
        Me.txt_Date = New System.Windows.Forms.TextBox
        Me.boxDigitalClock = New System.Windows.Forms.GroupBox
        Me.txt_time = New System.Windows.Forms.TextBox
        Me.GTEH = New System.Windows.Forms.GroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GTTSEH = New System.Windows.Forms.GroupBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.GTTSD = New System.Windows.Forms.GroupBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.btnGaugeReport = New System.Windows.Forms.Button
        Me.picBox_Gen = New System.Windows.Forms.PictureBox
        Me.picBox_Load = New System.Windows.Forms.PictureBox
        Me.picBox_Mains = New System.Windows.Forms.PictureBox
        Me.picTest = New System.Windows.Forms.PictureBox
        Me.picRun = New System.Windows.Forms.PictureBox
        Me.picAuto = New System.Windows.Forms.PictureBox
        Me.picStop = New System.Windows.Forms.PictureBox
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape4 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape7 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape5 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape3 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape6 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape8 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.OvalShape5 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape8 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape6 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape4 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape3 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape7 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape9 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape2 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape1 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.gbx_NWVPR.SuspendLayout()
        Me.gbx_NWVPS.SuspendLayout()
        Me.gbx_NWVPT.SuspendLayout()
        Me.gbx_NWVPRS.SuspendLayout()
        Me.gbx_NWVPST.SuspendLayout()
        Me.gbx_NWVPTR.SuspendLayout()
        Me.gbx_mainsFrequency.SuspendLayout()
        Me.gbx_GVPU.SuspendLayout()
        Me.gbx_GVPV.SuspendLayout()
        Me.gbx_GVPW.SuspendLayout()
        Me.gbx_GVPUV.SuspendLayout()
        Me.gbx_GVPVW.SuspendLayout()
        Me.gbx_GVPWU.SuspendLayout()
        Me.gbx_GF.SuspendLayout()
        Me.gbx_GCPU.SuspendLayout()
        Me.gbx_GCPV.SuspendLayout()
        Me.gbx_GCPW.SuspendLayout()
        Me.gbx_GKW.SuspendLayout()
        Me.gbx_GTCP.SuspendLayout()
        Me.gbx_EartCurrent.SuspendLayout()
        Me.gbx_RPM.SuspendLayout()
        Me.gbx_appPower1.SuspendLayout()
        Me.gbx_appPower2.SuspendLayout()
        Me.gbx_appPower3.SuspendLayout()
        Me.gbx_reacPower1.SuspendLayout()
        Me.gbx_reacPower2.SuspendLayout()
        Me.gbx_reacPower3.SuspendLayout()
        Me.gbx_AV.SuspendLayout()
        Me.gbx_WT.SuspendLayout()
        Me.gbx_OP.SuspendLayout()
        Me.gbx_OT.SuspendLayout()
        Me.gbx_FL.SuspendLayout()
        Me.gbx_CanOpyTemp.SuspendLayout()
        Me.boxAlarms.SuspendLayout()
        Me.boxDigitalDate.SuspendLayout()
        Me.boxDigitalClock.SuspendLayout()
        Me.GTEH.SuspendLayout()
        Me.GTTSEH.SuspendLayout()
        Me.GTTSD.SuspendLayout()
        CType(Me.picBox_Gen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBox_Load, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBox_Mains, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrUpdateGaugeValues
        '
        Me.tmrUpdateGaugeValues.Interval = 1000
        '
        'gbx_NWVPR
        '
        Me.gbx_NWVPR.Controls.Add(Me.NWVPR)
        Me.gbx_NWVPR.Controls.Add(Me.lbl_NWVPR)
        Me.gbx_NWVPR.Location = New System.Drawing.Point(5, 150)
        Me.gbx_NWVPR.Name = "gbx_NWVPR"
        Me.gbx_NWVPR.Size = New System.Drawing.Size(138, 160)
        Me.gbx_NWVPR.TabIndex = 0
        Me.gbx_NWVPR.TabStop = False
        Me.gbx_NWVPR.Text = "Mains Voltage R"
        '
        'NWVPR
        '
        Me.NWVPR.Location = New System.Drawing.Point(9, 16)
        Me.NWVPR.MaxValue = 300.0!
        Me.NWVPR.Name = "NWVPR"
        Me.NWVPR.ScaleLinesMajorStepValue = 50.0!
        Me.NWVPR.Size = New System.Drawing.Size(120, 120)
        Me.NWVPR.TabIndex = 0
        '
        'lbl_NWVPR
        '
        Me.lbl_NWVPR.Location = New System.Drawing.Point(9, 138)
        Me.lbl_NWVPR.Name = "lbl_NWVPR"
        Me.lbl_NWVPR.Size = New System.Drawing.Size(120, 17)
        Me.lbl_NWVPR.TabIndex = 1
        Me.lbl_NWVPR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_NWVPS
        '
        Me.gbx_NWVPS.Controls.Add(Me.NWVPS)
        Me.gbx_NWVPS.Controls.Add(Me.lbl_NWVPS)
        Me.gbx_NWVPS.Location = New System.Drawing.Point(147, 150)
        Me.gbx_NWVPS.Name = "gbx_NWVPS"
        Me.gbx_NWVPS.Size = New System.Drawing.Size(138, 160)
        Me.gbx_NWVPS.TabIndex = 1
        Me.gbx_NWVPS.TabStop = False
        Me.gbx_NWVPS.Text = "Mains Voltage S"
        '
        'NWVPS
        '
        Me.NWVPS.Location = New System.Drawing.Point(9, 16)
        Me.NWVPS.MaxValue = 300.0!
        Me.NWVPS.Name = "NWVPS"
        Me.NWVPS.ScaleLinesMajorStepValue = 50.0!
        Me.NWVPS.Size = New System.Drawing.Size(120, 120)
        Me.NWVPS.TabIndex = 0
        '
        'lbl_NWVPS
        '
        Me.lbl_NWVPS.Location = New System.Drawing.Point(9, 138)
        Me.lbl_NWVPS.Name = "lbl_NWVPS"
        Me.lbl_NWVPS.Size = New System.Drawing.Size(120, 17)
        Me.lbl_NWVPS.TabIndex = 1
        Me.lbl_NWVPS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_NWVPT
        '
        Me.gbx_NWVPT.Controls.Add(Me.NWVPT)
        Me.gbx_NWVPT.Controls.Add(Me.lbl_NWVPT)
        Me.gbx_NWVPT.Location = New System.Drawing.Point(289, 150)
        Me.gbx_NWVPT.Name = "gbx_NWVPT"
        Me.gbx_NWVPT.Size = New System.Drawing.Size(138, 160)
        Me.gbx_NWVPT.TabIndex = 2
        Me.gbx_NWVPT.TabStop = False
        Me.gbx_NWVPT.Text = "Mains Voltage T"
        '
        'NWVPT
        '
        Me.NWVPT.Location = New System.Drawing.Point(9, 16)
        Me.NWVPT.MaxValue = 300.0!
        Me.NWVPT.Name = "NWVPT"
        Me.NWVPT.ScaleLinesMajorStepValue = 50.0!
        Me.NWVPT.Size = New System.Drawing.Size(120, 120)
        Me.NWVPT.TabIndex = 0
        '
        'lbl_NWVPT
        '
        Me.lbl_NWVPT.Location = New System.Drawing.Point(9, 138)
        Me.lbl_NWVPT.Name = "lbl_NWVPT"
        Me.lbl_NWVPT.Size = New System.Drawing.Size(120, 17)
        Me.lbl_NWVPT.TabIndex = 1
        Me.lbl_NWVPT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_NWVPRS
        '
        Me.gbx_NWVPRS.Controls.Add(Me.NWVPRS)
        Me.gbx_NWVPRS.Controls.Add(Me.lbl_NWVPRS)
        Me.gbx_NWVPRS.Location = New System.Drawing.Point(431, 150)
        Me.gbx_NWVPRS.Name = "gbx_NWVPRS"
        Me.gbx_NWVPRS.Size = New System.Drawing.Size(138, 160)
        Me.gbx_NWVPRS.TabIndex = 3
        Me.gbx_NWVPRS.TabStop = False
        Me.gbx_NWVPRS.Text = "Mains Voltage R-S"
        '
        'NWVPRS
        '
        Me.NWVPRS.Location = New System.Drawing.Point(9, 16)
        Me.NWVPRS.MaxValue = 500.0!
        Me.NWVPRS.Name = "NWVPRS"
        Me.NWVPRS.ScaleLinesMajorStepValue = 100.0!
        Me.NWVPRS.Size = New System.Drawing.Size(120, 120)
        Me.NWVPRS.TabIndex = 0
        '
        'lbl_NWVPRS
        '
        Me.lbl_NWVPRS.Location = New System.Drawing.Point(9, 138)
        Me.lbl_NWVPRS.Name = "lbl_NWVPRS"
        Me.lbl_NWVPRS.Size = New System.Drawing.Size(120, 17)
        Me.lbl_NWVPRS.TabIndex = 1
        Me.lbl_NWVPRS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_NWVPST
        '
        Me.gbx_NWVPST.Controls.Add(Me.NWVPST)
        Me.gbx_NWVPST.Controls.Add(Me.lbl_NWVPST)
        Me.gbx_NWVPST.Location = New System.Drawing.Point(573, 150)
        Me.gbx_NWVPST.Name = "gbx_NWVPST"
        Me.gbx_NWVPST.Size = New System.Drawing.Size(138, 160)
        Me.gbx_NWVPST.TabIndex = 4
        Me.gbx_NWVPST.TabStop = False
        Me.gbx_NWVPST.Text = "Mains Voltage S-T"
        '
        'NWVPST
        '
        Me.NWVPST.Location = New System.Drawing.Point(9, 16)
        Me.NWVPST.MaxValue = 500.0!
        Me.NWVPST.Name = "NWVPST"
        Me.NWVPST.ScaleLinesMajorStepValue = 100.0!
        Me.NWVPST.Size = New System.Drawing.Size(120, 120)
        Me.NWVPST.TabIndex = 0
        '
        'lbl_NWVPST
        '
        Me.lbl_NWVPST.Location = New System.Drawing.Point(9, 138)
        Me.lbl_NWVPST.Name = "lbl_NWVPST"
        Me.lbl_NWVPST.Size = New System.Drawing.Size(120, 17)
        Me.lbl_NWVPST.TabIndex = 1
        Me.lbl_NWVPST.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_NWVPTR
        '
        Me.gbx_NWVPTR.Controls.Add(Me.NWVPTR)
        Me.gbx_NWVPTR.Controls.Add(Me.lbl_NWVPTR)
        Me.gbx_NWVPTR.Location = New System.Drawing.Point(715, 150)
        Me.gbx_NWVPTR.Name = "gbx_NWVPTR"
        Me.gbx_NWVPTR.Size = New System.Drawing.Size(138, 160)
        Me.gbx_NWVPTR.TabIndex = 5
        Me.gbx_NWVPTR.TabStop = False
        Me.gbx_NWVPTR.Text = "Mains Voltage T-R"
        '
        'NWVPTR
        '
        Me.NWVPTR.Location = New System.Drawing.Point(9, 16)
        Me.NWVPTR.MaxValue = 500.0!
        Me.NWVPTR.Name = "NWVPTR"
        Me.NWVPTR.ScaleLinesMajorStepValue = 100.0!
        Me.NWVPTR.Size = New System.Drawing.Size(120, 120)
        Me.NWVPTR.TabIndex = 0
        '
        'lbl_NWVPTR
        '
        Me.lbl_NWVPTR.Location = New System.Drawing.Point(9, 138)
        Me.lbl_NWVPTR.Name = "lbl_NWVPTR"
        Me.lbl_NWVPTR.Size = New System.Drawing.Size(120, 17)
        Me.lbl_NWVPTR.TabIndex = 1
        Me.lbl_NWVPTR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_mainsFrequency
        '
        Me.gbx_mainsFrequency.Controls.Add(Me.mainsFrequency)
        Me.gbx_mainsFrequency.Controls.Add(Me.lbl_mainsFrequency)
        Me.gbx_mainsFrequency.Location = New System.Drawing.Point(857, 150)
        Me.gbx_mainsFrequency.Name = "gbx_mainsFrequency"
        Me.gbx_mainsFrequency.Size = New System.Drawing.Size(138, 160)
        Me.gbx_mainsFrequency.TabIndex = 6
        Me.gbx_mainsFrequency.TabStop = False
        Me.gbx_mainsFrequency.Text = "Mains Frequency"
        '
        'mainsFrequency
        '
        Me.mainsFrequency.Location = New System.Drawing.Point(9, 16)
        Me.mainsFrequency.MaxValue = 70.0!
        Me.mainsFrequency.Name = "mainsFrequency"
        Me.mainsFrequency.ScaleLinesMajorStepValue = 10.0!
        Me.mainsFrequency.Size = New System.Drawing.Size(120, 120)
        Me.mainsFrequency.TabIndex = 0
        '
        'lbl_mainsFrequency
        '
        Me.lbl_mainsFrequency.Location = New System.Drawing.Point(9, 138)
        Me.lbl_mainsFrequency.Name = "lbl_mainsFrequency"
        Me.lbl_mainsFrequency.Size = New System.Drawing.Size(120, 17)
        Me.lbl_mainsFrequency.TabIndex = 1
        Me.lbl_mainsFrequency.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GVPU
        '
        Me.gbx_GVPU.Controls.Add(Me.GVPU)
        Me.gbx_GVPU.Controls.Add(Me.lbl_GVPU)
        Me.gbx_GVPU.Location = New System.Drawing.Point(5, 315)
        Me.gbx_GVPU.Name = "gbx_GVPU"
        Me.gbx_GVPU.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GVPU.TabIndex = 7
        Me.gbx_GVPU.TabStop = False
        Me.gbx_GVPU.Text = "Gen Voltage U"
        '
        'GVPU
        '
        Me.GVPU.Location = New System.Drawing.Point(9, 16)
        Me.GVPU.MaxValue = 300.0!
        Me.GVPU.Name = "GVPU"
        Me.GVPU.ScaleLinesMajorStepValue = 50.0!
        Me.GVPU.Size = New System.Drawing.Size(120, 120)
        Me.GVPU.TabIndex = 0
        '
        'lbl_GVPU
        '
        Me.lbl_GVPU.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GVPU.Name = "lbl_GVPU"
        Me.lbl_GVPU.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GVPU.TabIndex = 1
        Me.lbl_GVPU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GVPV
        '
        Me.gbx_GVPV.Controls.Add(Me.GVPV)
        Me.gbx_GVPV.Controls.Add(Me.lbl_GVPV)
        Me.gbx_GVPV.Location = New System.Drawing.Point(147, 315)
        Me.gbx_GVPV.Name = "gbx_GVPV"
        Me.gbx_GVPV.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GVPV.TabIndex = 8
        Me.gbx_GVPV.TabStop = False
        Me.gbx_GVPV.Text = "Gen Voltage V"
        '
        'GVPV
        '
        Me.GVPV.Location = New System.Drawing.Point(9, 16)
        Me.GVPV.MaxValue = 300.0!
        Me.GVPV.Name = "GVPV"
        Me.GVPV.ScaleLinesMajorStepValue = 50.0!
        Me.GVPV.Size = New System.Drawing.Size(120, 120)
        Me.GVPV.TabIndex = 0
        '
        'lbl_GVPV
        '
        Me.lbl_GVPV.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GVPV.Name = "lbl_GVPV"
        Me.lbl_GVPV.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GVPV.TabIndex = 1
        Me.lbl_GVPV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GVPW
        '
        Me.gbx_GVPW.Controls.Add(Me.GVPW)
        Me.gbx_GVPW.Controls.Add(Me.lbl_GVPW)
        Me.gbx_GVPW.Location = New System.Drawing.Point(289, 315)
        Me.gbx_GVPW.Name = "gbx_GVPW"
        Me.gbx_GVPW.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GVPW.TabIndex = 9
        Me.gbx_GVPW.TabStop = False
        Me.gbx_GVPW.Text = "Gen Voltage W"
        '
        'GVPW
        '
        Me.GVPW.Location = New System.Drawing.Point(9, 16)
        Me.GVPW.MaxValue = 300.0!
        Me.GVPW.Name = "GVPW"
        Me.GVPW.ScaleLinesMajorStepValue = 50.0!
        Me.GVPW.Size = New System.Drawing.Size(120, 120)
        Me.GVPW.TabIndex = 0
        '
        'lbl_GVPW
        '
        Me.lbl_GVPW.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GVPW.Name = "lbl_GVPW"
        Me.lbl_GVPW.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GVPW.TabIndex = 1
        Me.lbl_GVPW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GVPUV
        '
        Me.gbx_GVPUV.Controls.Add(Me.GVPUV)
        Me.gbx_GVPUV.Controls.Add(Me.lbl_GVPUV)
        Me.gbx_GVPUV.Location = New System.Drawing.Point(431, 315)
        Me.gbx_GVPUV.Name = "gbx_GVPUV"
        Me.gbx_GVPUV.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GVPUV.TabIndex = 10
        Me.gbx_GVPUV.TabStop = False
        Me.gbx_GVPUV.Text = "Gen Voltage U-V"
        '
        'GVPUV
        '
        Me.GVPUV.Location = New System.Drawing.Point(9, 16)
        Me.GVPUV.MaxValue = 500.0!
        Me.GVPUV.Name = "GVPUV"
        Me.GVPUV.ScaleLinesMajorStepValue = 100.0!
        Me.GVPUV.Size = New System.Drawing.Size(120, 120)
        Me.GVPUV.TabIndex = 0
        '
        'lbl_GVPUV
        '
        Me.lbl_GVPUV.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GVPUV.Name = "lbl_GVPUV"
        Me.lbl_GVPUV.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GVPUV.TabIndex = 1
        Me.lbl_GVPUV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GVPVW
        '
        Me.gbx_GVPVW.Controls.Add(Me.GVPVW)
        Me.gbx_GVPVW.Controls.Add(Me.lbl_GVPVW)
        Me.gbx_GVPVW.Location = New System.Drawing.Point(573, 315)
        Me.gbx_GVPVW.Name = "gbx_GVPVW"
        Me.gbx_GVPVW.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GVPVW.TabIndex = 11
        Me.gbx_GVPVW.TabStop = False
        Me.gbx_GVPVW.Text = "Gen Voltage V-W"
        '
        'GVPVW
        '
        Me.GVPVW.Location = New System.Drawing.Point(9, 16)
        Me.GVPVW.MaxValue = 500.0!
        Me.GVPVW.Name = "GVPVW"
        Me.GVPVW.ScaleLinesMajorStepValue = 100.0!
        Me.GVPVW.Size = New System.Drawing.Size(120, 120)
        Me.GVPVW.TabIndex = 0
        '
        'lbl_GVPVW
        '
        Me.lbl_GVPVW.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GVPVW.Name = "lbl_GVPVW"
        Me.lbl_GVPVW.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GVPVW.TabIndex = 1
        Me.lbl_GVPVW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GVPWU
        '
        Me.gbx_GVPWU.Controls.Add(Me.GVPWU)
        Me.gbx_GVPWU.Controls.Add(Me.lbl_GVPWU)
        Me.gbx_GVPWU.Location = New System.Drawing.Point(715, 315)
        Me.gbx_GVPWU.Name = "gbx_GVPWU"
        Me.gbx_GVPWU.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GVPWU.TabIndex = 12
        Me.gbx_GVPWU.TabStop = False
        Me.gbx_GVPWU.Text = "Gen Voltage W-U"
        '
        'GVPWU
        '
        Me.GVPWU.Location = New System.Drawing.Point(9, 16)
        Me.GVPWU.MaxValue = 500.0!
        Me.GVPWU.Name = "GVPWU"
        Me.GVPWU.ScaleLinesMajorStepValue = 100.0!
        Me.GVPWU.Size = New System.Drawing.Size(120, 120)
        Me.GVPWU.TabIndex = 0
        '
        'lbl_GVPWU
        '
        Me.lbl_GVPWU.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GVPWU.Name = "lbl_GVPWU"
        Me.lbl_GVPWU.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GVPWU.TabIndex = 1
        Me.lbl_GVPWU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GF
        '
        Me.gbx_GF.Controls.Add(Me.GF)
        Me.gbx_GF.Controls.Add(Me.lbl_GF)
        Me.gbx_GF.Location = New System.Drawing.Point(857, 315)
        Me.gbx_GF.Name = "gbx_GF"
        Me.gbx_GF.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GF.TabIndex = 13
        Me.gbx_GF.TabStop = False
        Me.gbx_GF.Text = "Gen Frequency"
        '
        'GF
        '
        Me.GF.Location = New System.Drawing.Point(9, 16)
        Me.GF.MaxValue = 70.0!
        Me.GF.Name = "GF"
        Me.GF.ScaleLinesMajorStepValue = 10.0!
        Me.GF.Size = New System.Drawing.Size(120, 120)
        Me.GF.TabIndex = 0
        '
        'lbl_GF
        '
        Me.lbl_GF.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GF.Name = "lbl_GF"
        Me.lbl_GF.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GF.TabIndex = 1
        Me.lbl_GF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GCPU
        '
        Me.gbx_GCPU.Controls.Add(Me.GCPU)
        Me.gbx_GCPU.Controls.Add(Me.lbl_GCPU)
        Me.gbx_GCPU.Location = New System.Drawing.Point(5, 480)
        Me.gbx_GCPU.Name = "gbx_GCPU"
        Me.gbx_GCPU.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GCPU.TabIndex = 14
        Me.gbx_GCPU.TabStop = False
        Me.gbx_GCPU.Text = "Gen Current U"
        '
        'GCPU
        '
        Me.GCPU.Location = New System.Drawing.Point(9, 16)
        Me.GCPU.MaxValue = 100.0!
        Me.GCPU.Name = "GCPU"
        Me.GCPU.ScaleLinesMajorStepValue = 20.0!
        Me.GCPU.Size = New System.Drawing.Size(120, 120)
        Me.GCPU.TabIndex = 0
        '
        'lbl_GCPU
        '
        Me.lbl_GCPU.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GCPU.Name = "lbl_GCPU"
        Me.lbl_GCPU.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GCPU.TabIndex = 1
        Me.lbl_GCPU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GCPV
        '
        Me.gbx_GCPV.Controls.Add(Me.GCPV)
        Me.gbx_GCPV.Controls.Add(Me.lbl_GCPV)
        Me.gbx_GCPV.Location = New System.Drawing.Point(147, 480)
        Me.gbx_GCPV.Name = "gbx_GCPV"
        Me.gbx_GCPV.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GCPV.TabIndex = 15
        Me.gbx_GCPV.TabStop = False
        Me.gbx_GCPV.Text = "Gen Current V"
        '
        'GCPV
        '
        Me.GCPV.Location = New System.Drawing.Point(9, 16)
        Me.GCPV.MaxValue = 100.0!
        Me.GCPV.Name = "GCPV"
        Me.GCPV.ScaleLinesMajorStepValue = 20.0!
        Me.GCPV.Size = New System.Drawing.Size(120, 120)
        Me.GCPV.TabIndex = 0
        '
        'lbl_GCPV
        '
        Me.lbl_GCPV.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GCPV.Name = "lbl_GCPV"
        Me.lbl_GCPV.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GCPV.TabIndex = 1
        Me.lbl_GCPV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GCPW
        '
        Me.gbx_GCPW.Controls.Add(Me.GCPW)
        Me.gbx_GCPW.Controls.Add(Me.lbl_GCPW)
        Me.gbx_GCPW.Location = New System.Drawing.Point(289, 480)
        Me.gbx_GCPW.Name = "gbx_GCPW"
        Me.gbx_GCPW.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GCPW.TabIndex = 16
        Me.gbx_GCPW.TabStop = False
        Me.gbx_GCPW.Text = "Gen Current W"
        '
        'GCPW
        '
        Me.GCPW.Location = New System.Drawing.Point(9, 16)
        Me.GCPW.MaxValue = 100.0!
        Me.GCPW.Name = "GCPW"
        Me.GCPW.ScaleLinesMajorStepValue = 20.0!
        Me.GCPW.Size = New System.Drawing.Size(120, 120)
        Me.GCPW.TabIndex = 0
        '
        'lbl_GCPW
        '
        Me.lbl_GCPW.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GCPW.Name = "lbl_GCPW"
        Me.lbl_GCPW.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GCPW.TabIndex = 1
        Me.lbl_GCPW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GKW
        '
        Me.gbx_GKW.Controls.Add(Me.GKW)
        Me.gbx_GKW.Controls.Add(Me.lbl_GKW)
        Me.gbx_GKW.Location = New System.Drawing.Point(431, 480)
        Me.gbx_GKW.Name = "gbx_GKW"
        Me.gbx_GKW.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GKW.TabIndex = 17
        Me.gbx_GKW.TabStop = False
        Me.gbx_GKW.Text = "Gen Power"
        '
        'GKW
        '
        Me.GKW.Location = New System.Drawing.Point(9, 16)
        Me.GKW.MaxValue = 100.0!
        Me.GKW.Name = "GKW"
        Me.GKW.ScaleLinesMajorStepValue = 20.0!
        Me.GKW.Size = New System.Drawing.Size(120, 120)
        Me.GKW.TabIndex = 0
        '
        'lbl_GKW
        '
        Me.lbl_GKW.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GKW.Name = "lbl_GKW"
        Me.lbl_GKW.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GKW.TabIndex = 1
        Me.lbl_GKW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_GTCP
        '
        Me.gbx_GTCP.Controls.Add(Me.GTCP)
        Me.gbx_GTCP.Controls.Add(Me.lbl_GTCP)
        Me.gbx_GTCP.Location = New System.Drawing.Point(573, 480)
        Me.gbx_GTCP.Name = "gbx_GTCP"
        Me.gbx_GTCP.Size = New System.Drawing.Size(138, 160)
        Me.gbx_GTCP.TabIndex = 18
        Me.gbx_GTCP.TabStop = False
        Me.gbx_GTCP.Text = "Cos Phi"
        '
        'GTCP
        '
        Me.GTCP.Location = New System.Drawing.Point(9, 16)
        Me.GTCP.MaxValue = 1.0!
        Me.GTCP.Name = "GTCP"
        Me.GTCP.ScaleLinesMajorStepValue = 0.2!
        Me.GTCP.Size = New System.Drawing.Size(120, 120)
        Me.GTCP.TabIndex = 0
        '
        'lbl_GTCP
        '
        Me.lbl_GTCP.Location = New System.Drawing.Point(9, 138)
        Me.lbl_GTCP.Name = "lbl_GTCP"
        Me.lbl_GTCP.Size = New System.Drawing.Size(120, 17)
        Me.lbl_GTCP.TabIndex = 1
        Me.lbl_GTCP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_EartCurrent
        '
        Me.gbx_EartCurrent.Controls.Add(Me.EartCurrent)
        Me.gbx_EartCurrent.Controls.Add(Me.lbl_EartCurrent)
        Me.gbx_EartCurrent.Location = New System.Drawing.Point(715, 480)
        Me.gbx_EartCurrent.Name = "gbx_EartCurrent"
        Me.gbx_EartCurrent.Size = New System.Drawing.Size(138, 160)
        Me.gbx_EartCurrent.TabIndex = 19
        Me.gbx_EartCurrent.TabStop = False
        Me.gbx_EartCurrent.Text = "Earth Current"
        '
        'EartCurrent
        '
        Me.EartCurrent.Location = New System.Drawing.Point(9, 16)
        Me.EartCurrent.MaxValue = 50.0!
        Me.EartCurrent.Name = "EartCurrent"
        Me.EartCurrent.ScaleLinesMajorStepValue = 10.0!
        Me.EartCurrent.Size = New System.Drawing.Size(120, 120)
        Me.EartCurrent.TabIndex = 0
        '
        'lbl_EartCurrent
        '
        Me.lbl_EartCurrent.Location = New System.Drawing.Point(9, 138)
        Me.lbl_EartCurrent.Name = "lbl_EartCurrent"
        Me.lbl_EartCurrent.Size = New System.Drawing.Size(120, 17)
        Me.lbl_EartCurrent.TabIndex = 1
        Me.lbl_EartCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_RPM
        '
        Me.gbx_RPM.Controls.Add(Me.RPM)
        Me.gbx_RPM.Controls.Add(Me.lbl_RPM)
        Me.gbx_RPM.Location = New System.Drawing.Point(857, 480)
        Me.gbx_RPM.Name = "gbx_RPM"
        Me.gbx_RPM.Size = New System.Drawing.Size(138, 160)
        Me.gbx_RPM.TabIndex = 20
        Me.gbx_RPM.TabStop = False
        Me.gbx_RPM.Text = "Engine Speed"
        '
        'RPM
        '
        Me.RPM.Location = New System.Drawing.Point(9, 16)
        Me.RPM.MaxValue = 3000.0!
        Me.RPM.Name = "RPM"
        Me.RPM.ScaleLinesMajorStepValue = 500.0!
        Me.RPM.Size = New System.Drawing.Size(120, 120)
        Me.RPM.TabIndex = 0
        '
        'lbl_RPM
        '
        Me.lbl_RPM.Location = New System.Drawing.Point(9, 138)
        Me.lbl_RPM.Name = "lbl_RPM"
        Me.lbl_RPM.Size = New System.Drawing.Size(120, 17)
        Me.lbl_RPM.TabIndex = 1
        Me.lbl_RPM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_appPower1
        '
        Me.gbx_appPower1.Controls.Add(Me.appPower1)
        Me.gbx_appPower1.Controls.Add(Me.lbl_appPower1)
        Me.gbx_appPower1.Location = New System.Drawing.Point(5, 645)
        Me.gbx_appPower1.Name = "gbx_appPower1"
        Me.gbx_appPower1.Size = New System.Drawing.Size(138, 160)
        Me.gbx_appPower1.TabIndex = 21
        Me.gbx_appPower1.TabStop = False
        Me.gbx_appPower1.Text = "Apparent Power 1"
        '
        'appPower1
        '
        Me.appPower1.Location = New System.Drawing.Point(9, 16)
        Me.appPower1.MaxValue = 100.0!
        Me.appPower1.Name = "appPower1"
        Me.appPower1.ScaleLinesMajorStepValue = 20.0!
        Me.appPower1.Size = New System.Drawing.Size(120, 120)
        Me.appPower1.TabIndex = 0
        '
        'lbl_appPower1
        '
        Me.lbl_appPower1.Location = New System.Drawing.Point(9, 138)
        Me.lbl_appPower1.Name = "lbl_appPower1"
        Me.lbl_appPower1.Size = New System.Drawing.Size(120, 17)
        Me.lbl_appPower1.TabIndex = 1
        Me.lbl_appPower1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_appPower2
        '
        Me.gbx_appPower2.Controls.Add(Me.appPower2)
        Me.gbx_appPower2.Controls.Add(Me.lbl_appPower2)
        Me.gbx_appPower2.Location = New System.Drawing.Point(147, 645)
        Me.gbx_appPower2.Name = "gbx_appPower2"
        Me.gbx_appPower2.Size = New System.Drawing.Size(138, 160)
        Me.gbx_appPower2.TabIndex = 22
        Me.gbx_appPower2.TabStop = False
        Me.gbx_appPower2.Text = "Apparent Power 2"
        '
        'appPower2
        '
        Me.appPower2.Location = New System.Drawing.Point(9, 16)
        Me.appPower2.MaxValue = 100.0!
        Me.appPower2.Name = "appPower2"
        Me.appPower2.ScaleLinesMajorStepValue = 20.0!
        Me.appPower2.Size = New System.Drawing.Size(120, 120)
        Me.appPower2.TabIndex = 0
        '
        'lbl_appPower2
        '
        Me.lbl_appPower2.Location = New System.Drawing.Point(9, 138)
        Me.lbl_appPower2.Name = "lbl_appPower2"
        Me.lbl_appPower2.Size = New System.Drawing.Size(120, 17)
        Me.lbl_appPower2.TabIndex = 1
        Me.lbl_appPower2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_appPower3
        '
        Me.gbx_appPower3.Controls.Add(Me.appPower3)
        Me.gbx_appPower3.Controls.Add(Me.lbl_appPower3)
        Me.gbx_appPower3.Location = New System.Drawing.Point(289, 645)
        Me.gbx_appPower3.Name = "gbx_appPower3"
        Me.gbx_appPower3.Size = New System.Drawing.Size(138, 160)
        Me.gbx_appPower3.TabIndex = 23
        Me.gbx_appPower3.TabStop = False
        Me.gbx_appPower3.Text = "Apparent Power 3"
        '
        'appPower3
        '
        Me.appPower3.Location = New System.Drawing.Point(9, 16)
        Me.appPower3.MaxValue = 100.0!
        Me.appPower3.Name = "appPower3"
        Me.appPower3.ScaleLinesMajorStepValue = 20.0!
        Me.appPower3.Size = New System.Drawing.Size(120, 120)
        Me.appPower3.TabIndex = 0
        '
        'lbl_appPower3
        '
        Me.lbl_appPower3.Location = New System.Drawing.Point(9, 138)
        Me.lbl_appPower3.Name = "lbl_appPower3"
        Me.lbl_appPower3.Size = New System.Drawing.Size(120, 17)
        Me.lbl_appPower3.TabIndex = 1
        Me.lbl_appPower3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_reacPower1
        '
        Me.gbx_reacPower1.Controls.Add(Me.reacPower1)
        Me.gbx_reacPower1.Controls.Add(Me.lbl_reacPower1)
        Me.gbx_reacPower1.Location = New System.Drawing.Point(431, 645)
        Me.gbx_reacPower1.Name = "gbx_reacPower1"
        Me.gbx_reacPower1.Size = New System.Drawing.Size(138, 160)
        Me.gbx_reacPower1.TabIndex = 24
        Me.gbx_reacPower1.TabStop = False
        Me.gbx_reacPower1.Text = "Reactive Power 1"
        '
        'reacPower1
        '
        Me.reacPower1.Location = New System.Drawing.Point(9, 16)
        Me.reacPower1.MaxValue = 100.0!
        Me.reacPower1.Name = "reacPower1"
        Me.reacPower1.ScaleLinesMajorStepValue = 20.0!
        Me.reacPower1.Size = New System.Drawing.Size(120, 120)
        Me.reacPower1.TabIndex = 0
        '
        'lbl_reacPower1
        '
        Me.lbl_reacPower1.Location = New System.Drawing.Point(9, 138)
        Me.lbl_reacPower1.Name = "lbl_reacPower1"
        Me.lbl_reacPower1.Size = New System.Drawing.Size(120, 17)
        Me.lbl_reacPower1.TabIndex = 1
        Me.lbl_reacPower1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_reacPower2
        '
        Me.gbx_reacPower2.Controls.Add(Me.reacPower2)
        Me.gbx_reacPower2.Controls.Add(Me.lbl_reacPower2)
        Me.gbx_reacPower2.Location = New System.Drawing.Point(573, 645)
        Me.gbx_reacPower2.Name = "gbx_reacPower2"
        Me.gbx_reacPower2.Size = New System.Drawing.Size(138, 160)
        Me.gbx_reacPower2.TabIndex = 25
        Me.gbx_reacPower2.TabStop = False
        Me.gbx_reacPower2.Text = "Reactive Power 2"
        '
        'reacPower2
        '
        Me.reacPower2.Location = New System.Drawing.Point(9, 16)
        Me.reacPower2.MaxValue = 100.0!
        Me.reacPower2.Name = "reacPower2"
        Me.reacPower2.ScaleLinesMajorStepValue = 20.0!
        Me.reacPower2.Size = New System.Drawing.Size(120, 120)
        Me.reacPower2.TabIndex = 0
        '
        'lbl_reacPower2
        '
        Me.lbl_reacPower2.Location = New System.Drawing.Point(9, 138)
        Me.lbl_reacPower2.Name = "lbl_reacPower2"
        Me.lbl_reacPower2.Size = New System.Drawing.Size(120, 17)
        Me.lbl_reacPower2.TabIndex = 1
        Me.lbl_reacPower2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_reacPower3
        '
        Me.gbx_reacPower3.Controls.Add(Me.reacPower3)
        Me.gbx_reacPower3.Controls.Add(Me.lbl_reacPower3)
        Me.gbx_reacPower3.Location = New System.Drawing.Point(715, 645)
        Me.gbx_reacPower3.Name = "gbx_reacPower3"
        Me.gbx_reacPower3.Size = New System.Drawing.Size(138, 160)
        Me.gbx_reacPower3.TabIndex = 26
        Me.gbx_reacPower3.TabStop = False
        Me.gbx_reacPower3.Text = "Reactive Power 3"
        '
        'reacPower3
        '
        Me.reacPower3.Location = New System.Drawing.Point(9, 16)
        Me.reacPower3.MaxValue = 100.0!
        Me.reacPower3.Name = "reacPower3"
        Me.reacPower3.ScaleLinesMajorStepValue = 20.0!
        Me.reacPower3.Size = New System.Drawing.Size(120, 120)
        Me.reacPower3.TabIndex = 0
        '
        'lbl_reacPower3
        '
        Me.lbl_reacPower3.Location = New System.Drawing.Point(9, 138)
        Me.lbl_reacPower3.Name = "lbl_reacPower3"
        Me.lbl_reacPower3.Size = New System.Drawing.Size(120, 17)
        Me.lbl_reacPower3.TabIndex = 1
        Me.lbl_reacPower3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_AV
        '
        Me.gbx_AV.Controls.Add(Me.AV)
        Me.gbx_AV.Controls.Add(Me.lbl_AV)
        Me.gbx_AV.Location = New System.Drawing.Point(857, 645)
        Me.gbx_AV.Name = "gbx_AV"
        Me.gbx_AV.Size = New System.Drawing.Size(138, 160)
        Me.gbx_AV.TabIndex = 27
        Me.gbx_AV.TabStop = False
        Me.gbx_AV.Text = "Battery Voltage"
        '
        'AV
        '
        Me.AV.Location = New System.Drawing.Point(9, 16)
        Me.AV.MaxValue = 36.0!
        Me.AV.Name = "AV"
        Me.AV.ScaleLinesMajorStepValue = 6.0!
        Me.AV.Size = New System.Drawing.Size(120, 120)
        Me.AV.TabIndex = 0
        '
        'lbl_AV
        '
        Me.lbl_AV.Location = New System.Drawing.Point(9, 138)
        Me.lbl_AV.Name = "lbl_AV"
        Me.lbl_AV.Size = New System.Drawing.Size(120, 17)
        Me.lbl_AV.TabIndex = 1
        Me.lbl_AV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_WT
        '
        Me.gbx_WT.Controls.Add(Me.WT)
        Me.gbx_WT.Controls.Add(Me.lbl_WT)
        Me.gbx_WT.Location = New System.Drawing.Point(5, 810)
        Me.gbx_WT.Name = "gbx_WT"
        Me.gbx_WT.Size = New System.Drawing.Size(138, 160)
        Me.gbx_WT.TabIndex = 28
        Me.gbx_WT.TabStop = False
        Me.gbx_WT.Text = "Water Temperature"
        '
        'WT
        '
        Me.WT.Location = New System.Drawing.Point(9, 16)
        Me.WT.MaxValue = 150.0!
        Me.WT.Name = "WT"
        Me.WT.ScaleLinesMajorStepValue = 30.0!
        Me.WT.Size = New System.Drawing.Size(120, 120)
        Me.WT.TabIndex = 0
        '
        'lbl_WT
        '
        Me.lbl_WT.Location = New System.Drawing.Point(9, 138)
        Me.lbl_WT.Name = "lbl_WT"
        Me.lbl_WT.Size = New System.Drawing.Size(120, 17)
        Me.lbl_WT.TabIndex = 1
        Me.lbl_WT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_OP
        '
        Me.gbx_OP.Controls.Add(Me.OP)
        Me.gbx_OP.Controls.Add(Me.lbl_OP)
        Me.gbx_OP.Location = New System.Drawing.Point(147, 810)
        Me.gbx_OP.Name = "gbx_OP"
        Me.gbx_OP.Size = New System.Drawing.Size(138, 160)
        Me.gbx_OP.TabIndex = 29
        Me.gbx_OP.TabStop = False
        Me.gbx_OP.Text = "Oil Pressure"
        '
        'OP
        '
        Me.OP.Location = New System.Drawing.Point(9, 16)
        Me.OP.MaxValue = 10.0!
        Me.OP.Name = "OP"
        Me.OP.ScaleLinesMajorStepValue = 2.0!
        Me.OP.Size = New System.Drawing.Size(120, 120)
        Me.OP.TabIndex = 0
        '
        'lbl_OP
        '
        Me.lbl_OP.Location = New System.Drawing.Point(9, 138)
        Me.lbl_OP.Name = "lbl_OP"
        Me.lbl_OP.Size = New System.Drawing.Size(120, 17)
        Me.lbl_OP.TabIndex = 1
        Me.lbl_OP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_OT
        '
        Me.gbx_OT.Controls.Add(Me.OT)
        Me.gbx_OT.Controls.Add(Me.lbl_OT)
        Me.gbx_OT.Location = New System.Drawing.Point(289, 810)
        Me.gbx_OT.Name = "gbx_OT"
        Me.gbx_OT.Size = New System.Drawing.Size(138, 160)
        Me.gbx_OT.TabIndex = 30
        Me.gbx_OT.TabStop = False
        Me.gbx_OT.Text = "Oil Temperature"
        '
        'OT
        '
        Me.OT.Location = New System.Drawing.Point(9, 16)
        Me.OT.MaxValue = 150.0!
        Me.OT.Name = "OT"
        Me.OT.ScaleLinesMajorStepValue = 30.0!
        Me.OT.Size = New System.Drawing.Size(120, 120)
        Me.OT.TabIndex = 0
        '
        'lbl_OT
        '
        Me.lbl_OT.Location = New System.Drawing.Point(9, 138)
        Me.lbl_OT.Name = "lbl_OT"
        Me.lbl_OT.Size = New System.Drawing.Size(120, 17)
        Me.lbl_OT.TabIndex = 1
        Me.lbl_OT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_FL
        '
        Me.gbx_FL.Controls.Add(Me.FL)
        Me.gbx_FL.Controls.Add(Me.lbl_FL)
        Me.gbx_FL.Location = New System.Drawing.Point(431, 810)
        Me.gbx_FL.Name = "gbx_FL"
        Me.gbx_FL.Size = New System.Drawing.Size(138, 160)
        Me.gbx_FL.TabIndex = 31
        Me.gbx_FL.TabStop = False
        Me.gbx_FL.Text = "Fuel Level"
        '
        'FL
        '
        Me.FL.Location = New System.Drawing.Point(9, 16)
        Me.FL.MaxValue = 100.0!
        Me.FL.Name = "FL"
        Me.FL.ScaleLinesMajorStepValue = 20.0!
        Me.FL.Size = New System.Drawing.Size(120, 120)
        Me.FL.TabIndex = 0
        '
        'lbl_FL
        '
        Me.lbl_FL.Location = New System.Drawing.Point(9, 138)
        Me.lbl_FL.Name = "lbl_FL"
        Me.lbl_FL.Size = New System.Drawing.Size(120, 17)
        Me.lbl_FL.TabIndex = 1
        Me.lbl_FL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx_CanOpyTemp
        '
        Me.gbx_CanOpyTemp.Controls.Add(Me.CanOpyTemp)
        Me.gbx_CanOpyTemp.Controls.Add(Me.lbl_CanopyTemp)
        Me.gbx_CanOpyTemp.Location = New System.Drawing.Point(573, 810)
        Me.gbx_CanOpyTemp.Name = "gbx_CanOpyTemp"
        Me.gbx_CanOpyTemp.Size = New System.Drawing.Size(138, 160)
        Me.gbx_CanOpyTemp.TabIndex = 32
        Me.gbx_CanOpyTemp.TabStop = False
        Me.gbx_CanOpyTemp.Text = "Canopy Temperature"
        '
        'CanOpyTemp
        '
        Me.CanOpyTemp.Location = New System.Drawing.Point(9, 16)
        Me.CanOpyTemp.MaxValue = 150.0!
        Me.CanOpyTemp.Name = "CanOpyTemp"
        Me.CanOpyTemp.ScaleLinesMajorStepValue = 30.0!
        Me.CanOpyTemp.Size = New System.Drawing.Size(120, 120)
        Me.CanOpyTemp.TabIndex = 0
        '
        'lbl_CanopyTemp
        '
        Me.lbl_CanopyTemp.Location = New System.Drawing.Point(9, 138)
        Me.lbl_CanopyTemp.Name = "lbl_CanopyTemp"
        Me.lbl_CanopyTemp.Size = New System.Drawing.Size(120, 17)
        Me.lbl_CanopyTemp.TabIndex = 1
        Me.lbl_CanopyTemp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'boxAlarms
        '
        Me.boxAlarms.Controls.Add(Me.txtAlarms)
        Me.boxAlarms.Location = New System.Drawing.Point(5, 5)
        Me.boxAlarms.Name = "boxAlarms"
        Me.boxAlarms.Size = New System.Drawing.Size(320, 135)
        Me.boxAlarms.TabIndex = 33
        Me.boxAlarms.TabStop = False
        Me.boxAlarms.Text = "Alarms"
        '
        'txtAlarms
        '
        Me.txtAlarms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAlarms.Multiline = True
        Me.txtAlarms.Name = "txtAlarms"
        Me.txtAlarms.ReadOnly = True
        Me.txtAlarms.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlarms.TabIndex = 0
        '
        'boxDigitalDate
        '
        Me.boxDigitalDate.Controls.Add(Me.txt_Date)
        Me.boxDigitalDate.Location = New System.Drawing.Point(670, 5)
        Me.boxDigitalDate.Name = "boxDigitalDate"
        Me.boxDigitalDate.Size = New System.Drawing.Size(105, 45)
        Me.boxDigitalDate.TabIndex = 34
        Me.boxDigitalDate.TabStop = False
        Me.boxDigitalDate.Text = "Date"
        '
        'txt_Date
        '
        Me.txt_Date.Location = New System.Drawing.Point(6, 17)
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.ReadOnly = True
        Me.txt_Date.Size = New System.Drawing.Size(93, 20)
        Me.txt_Date.TabIndex = 0
        Me.txt_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'boxDigitalClock
        '
        Me.boxDigitalClock.Controls.Add(Me.txt_time)
        Me.boxDigitalClock.Location = New System.Drawing.Point(780, 5)
        Me.boxDigitalClock.Name = "boxDigitalClock"
        Me.boxDigitalClock.Size = New System.Drawing.Size(105, 45)
        Me.boxDigitalClock.TabIndex = 35
        Me.boxDigitalClock.TabStop = False
        Me.boxDigitalClock.Text = "Time"
        '
        'txt_time
        '
        Me.txt_time.Location = New System.Drawing.Point(6, 17)
        Me.txt_time.Name = "txt_time"
        Me.txt_time.ReadOnly = True
        Me.txt_time.Size = New System.Drawing.Size(93, 20)
        Me.txt_time.TabIndex = 0
        Me.txt_time.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GTEH
        '
        Me.GTEH.Controls.Add(Me.TextBox1)
        Me.GTEH.Location = New System.Drawing.Point(670, 55)
        Me.GTEH.Name = "GTEH"
        Me.GTEH.Size = New System.Drawing.Size(105, 45)
        Me.GTEH.TabIndex = 36
        Me.GTEH.TabStop = False
        Me.GTEH.Text = "Engine Hours"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(6, 17)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(93, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GTTSEH
        '
        Me.GTTSEH.Controls.Add(Me.TextBox2)
        Me.GTTSEH.Location = New System.Drawing.Point(780, 55)
        Me.GTTSEH.Name = "GTTSEH"
        Me.GTTSEH.Size = New System.Drawing.Size(105, 45)
        Me.GTTSEH.TabIndex = 37
        Me.GTTSEH.TabStop = False
        Me.GTTSEH.Text = "Service Hours"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(6, 17)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(93, 20)
        Me.TextBox2.TabIndex = 0
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GTTSD
        '
        Me.GTTSD.Controls.Add(Me.TextBox3)
        Me.GTTSD.Location = New System.Drawing.Point(890, 55)
        Me.GTTSD.Name = "GTTSD"
        Me.GTTSD.Size = New System.Drawing.Size(100, 45)
        Me.GTTSD.TabIndex = 38
        Me.GTTSD.TabStop = False
        Me.GTTSD.Text = "Service Days"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(6, 17)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(88, 20)
        Me.TextBox3.TabIndex = 0
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnGaugeReport
        '
        Me.btnGaugeReport.Location = New System.Drawing.Point(890, 12)
        Me.btnGaugeReport.Name = "btnGaugeReport"
        Me.btnGaugeReport.Size = New System.Drawing.Size(100, 35)
        Me.btnGaugeReport.TabIndex = 39
        Me.btnGaugeReport.Text = "Report"
        Me.btnGaugeReport.UseVisualStyleBackColor = True
        '
        'picBox_Gen
        '
        Me.picBox_Gen.Location = New System.Drawing.Point(420, 12)
        Me.picBox_Gen.Name = "picBox_Gen"
        Me.picBox_Gen.Size = New System.Drawing.Size(48, 48)
        Me.picBox_Gen.TabIndex = 40
        Me.picBox_Gen.TabStop = False
        '
        'picBox_Load
        '
        Me.picBox_Load.Location = New System.Drawing.Point(500, 12)
        Me.picBox_Load.Name = "picBox_Load"
        Me.picBox_Load.Size = New System.Drawing.Size(48, 48)
        Me.picBox_Load.TabIndex = 41
        Me.picBox_Load.TabStop = False
        '
        'picBox_Mains
        '
        Me.picBox_Mains.Location = New System.Drawing.Point(580, 12)
        Me.picBox_Mains.Name = "picBox_Mains"
        Me.picBox_Mains.Size = New System.Drawing.Size(48, 48)
        Me.picBox_Mains.TabIndex = 42
        Me.picBox_Mains.TabStop = False
        '
        'picTest
        '
        Me.picTest.Location = New System.Drawing.Point(340, 95)
        Me.picTest.Name = "picTest"
        Me.picTest.Size = New System.Drawing.Size(75, 40)
        Me.picTest.TabIndex = 43
        Me.picTest.TabStop = False
        '
        'picRun
        '
        Me.picRun.Location = New System.Drawing.Point(420, 95)
        Me.picRun.Name = "picRun"
        Me.picRun.Size = New System.Drawing.Size(75, 40)
        Me.picRun.TabIndex = 44
        Me.picRun.TabStop = False
        '
        'picAuto
        '
        Me.picAuto.Location = New System.Drawing.Point(500, 95)
        Me.picAuto.Name = "picAuto"
        Me.picAuto.Size = New System.Drawing.Size(75, 40)
        Me.picAuto.TabIndex = 45
        Me.picAuto.TabStop = False
        '
        'picStop
        '
        Me.picStop.Location = New System.Drawing.Point(580, 95)
        Me.picStop.Name = "picStop"
        Me.picStop.Size = New System.Drawing.Size(75, 40)
        Me.picStop.TabIndex = 46
        Me.picStop.TabStop = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.OvalShape5, Me.OvalShape8, Me.OvalShape6, Me.OvalShape4, Me.OvalShape3, Me.OvalShape7, Me.OvalShape9, Me.OvalShape2, Me.OvalShape1, Me.LineShape2, Me.LineShape4, Me.LineShape7, Me.LineShape5, Me.LineShape3, Me.LineShape6, Me.LineShape8, Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1000, 145)
        Me.ShapeContainer1.TabIndex = 47
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape2
        '
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 450
        Me.LineShape2.X2 = 483
        Me.LineShape2.Y1 = 79
        Me.LineShape2.Y2 = 79
        '
        'LineShape4
        '
        Me.LineShape4.Name = "LineShape4"
        Me.LineShape4.X1 = 487
        Me.LineShape4.X2 = 505
        Me.LineShape4.Y1 = 79
        Me.LineShape4.Y2 = 79
        '
        'LineShape7
        '
        Me.LineShape7.Name = "LineShape7"
        Me.LineShape7.X1 = 509
        Me.LineShape7.X2 = 518
        Me.LineShape7.Y1 = 79
        Me.LineShape7.Y2 = 79
        '
        'LineShape5
        '
        Me.LineShape5.Name = "LineShape5"
        Me.LineShape5.X1 = 530
        Me.LineShape5.X2 = 541
        Me.LineShape5.Y1 = 79
        Me.LineShape5.Y2 = 79
        '
        'LineShape3
        '
        Me.LineShape3.Name = "LineShape3"
        Me.LineShape3.X1 = 553
        Me.LineShape3.X2 = 564
        Me.LineShape3.Y1 = 79
        Me.LineShape3.Y2 = 79
        '
        'LineShape6
        '
        Me.LineShape6.Name = "LineShape6"
        Me.LineShape6.X1 = 568
        Me.LineShape6.X2 = 586
        Me.LineShape6.Y1 = 79
        Me.LineShape6.Y2 = 79
        '
        'LineShape8
        '
        Me.LineShape8.Name = "LineShape8"
        Me.LineShape8.X1 = 590
        Me.LineShape8.X2 = 598
        Me.LineShape8.Y1 = 79
        Me.LineShape8.Y2 = 79
        '
        'LineShape1
        '
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 610
        Me.LineShape1.X2 = 616
        Me.LineShape1.Y1 = 79
        Me.LineShape1.Y2 = 79
        '
        'OvalShape5
        '
        Me.OvalShape5.FillColor = System.Drawing.Color.Black
        Me.OvalShape5.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.OvalShape5.Location = New System.Drawing.Point(438, 73)
        Me.OvalShape5.Name = "OvalShape5"
        Me.OvalShape5.Size = New System.Drawing.Size(12, 12)
        '
        'OvalShape8
        '
        Me.OvalShape8.FillColor = System.Drawing.Color.Black
        Me.OvalShape8.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.OvalShape8.Location = New System.Drawing.Point(483, 77)
        Me.OvalShape8.Name = "OvalShape8"
        Me.OvalShape8.Size = New System.Drawing.Size(4, 4)
        '
        'OvalShape6
        '
        Me.OvalShape6.FillColor = System.Drawing.Color.Black
        Me.OvalShape6.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.OvalShape6.Location = New System.Drawing.Point(505, 77)
        Me.OvalShape6.Name = "OvalShape6"
        Me.OvalShape6.Size = New System.Drawing.Size(4, 4)
        '
        'OvalShape4
        '
        Me.OvalShape4.FillColor = System.Drawing.Color.Black
        Me.OvalShape4.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.OvalShape4.Location = New System.Drawing.Point(518, 73)
        Me.OvalShape4.Name = "OvalShape4"
        Me.OvalShape4.Size = New System.Drawing.Size(12, 12)
        '
        'OvalShape3
        '
        Me.OvalShape3.FillColor = System.Drawing.Color.Black
        Me.OvalShape3.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.OvalShape3.Location = New System.Drawing.Point(541, 73)
        Me.OvalShape3.Name = "OvalShape3"
        Me.OvalShape3.Size = New System.Drawing.Size(12, 12)
        '
        'OvalShape7
        '
        Me.OvalShape7.FillColor = System.Drawing.Color.Black
        Me.OvalShape7.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.OvalShape7.Location = New System.Drawing.Point(564, 77)
        Me.OvalShape7.Name = "OvalShape7"
        Me.OvalShape7.Size = New System.Drawing.Size(4, 4)
        '
        'OvalShape9
        '
        Me.OvalShape9.FillColor = System.Drawing.Color.Black
        Me.OvalShape9.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.OvalShape9.Location = New System.Drawing.Point(586, 77)
        Me.OvalShape9.Name = "OvalShape9"
        Me.OvalShape9.Size = New System.Drawing.Size(4, 4)
        '
        'OvalShape2
        '
        Me.OvalShape2.FillColor = System.Drawing.Color.Black
        Me.OvalShape2.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.OvalShape2.Location = New System.Drawing.Point(598, 73)
        Me.OvalShape2.Name = "OvalShape2"
        Me.OvalShape2.Size = New System.Drawing.Size(12, 12)
        '
        'OvalShape1
        '
        Me.OvalShape1.FillColor = System.Drawing.Color.Black
        Me.OvalShape1.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.OvalShape1.Location = New System.Drawing.Point(616, 73)
        Me.OvalShape1.Name = "OvalShape1"
        Me.OvalShape1.Size = New System.Drawing.Size(12, 12)
        '
        'frmMonitor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1020, 720)
        Me.Controls.Add(Me.gbx_NWVPR)
        Me.Controls.Add(Me.gbx_NWVPS)
        Me.Controls.Add(Me.gbx_NWVPT)
        Me.Controls.Add(Me.gbx_NWVPRS)
        Me.Controls.Add(Me.gbx_NWVPST)
        Me.Controls.Add(Me.gbx_NWVPTR)
        Me.Controls.Add(Me.gbx_mainsFrequency)
        Me.Controls.Add(Me.gbx_GVPU)
        Me.Controls.Add(Me.gbx_GVPV)
        Me.Controls.Add(Me.gbx_GVPW)
        Me.Controls.Add(Me.gbx_GVPUV)
        Me.Controls.Add(Me.gbx_GVPVW)
        Me.Controls.Add(Me.gbx_GVPWU)
        Me.Controls.Add(Me.gbx_GF)
        Me.Controls.Add(Me.gbx_GCPU)
        Me.Controls.Add(Me.gbx_GCPV)
        Me.Controls.Add(Me.gbx_GCPW)
        Me.Controls.Add(Me.gbx_GKW)
        Me.Controls.Add(Me.gbx_GTCP)
        Me.Controls.Add(Me.gbx_EartCurrent)
        Me.Controls.Add(Me.gbx_RPM)
        Me.Controls.Add(Me.gbx_appPower1)
        Me.Controls.Add(Me.gbx_appPower2)
        Me.Controls.Add(Me.gbx_appPower3)
        Me.Controls.Add(Me.gbx_reacPower1)
        Me.Controls.Add(Me.gbx_reacPower2)
        Me.Controls.Add(Me.gbx_reacPower3)
        Me.Controls.Add(Me.gbx_AV)
        Me.Controls.Add(Me.gbx_WT)
        Me.Controls.Add(Me.gbx_OP)
        Me.Controls.Add(Me.gbx_OT)
        Me.Controls.Add(Me.gbx_FL)
        Me.Controls.Add(Me.gbx_CanOpyTemp)
        Me.Controls.Add(Me.boxAlarms)
        Me.Controls.Add(Me.boxDigitalDate)
        Me.Controls.Add(Me.boxDigitalClock)
        Me.Controls.Add(Me.GTEH)
        Me.Controls.Add(Me.GTTSEH)
        Me.Controls.Add(Me.GTTSD)
        Me.Controls.Add(Me.btnGaugeReport)
        Me.Controls.Add(Me.picBox_Gen)
        Me.Controls.Add(Me.picBox_Load)
        Me.Controls.Add(Me.picBox_Mains)
        Me.Controls.Add(Me.picTest)
        Me.Controls.Add(Me.picRun)
        Me.Controls.Add(Me.picAuto)
        Me.Controls.Add(Me.picStop)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Name = "frmMonitor"
        Me.Text = "frmMonitor"
        Me.gbx_NWVPR.ResumeLayout(False)
        Me.gbx_NWVPS.ResumeLayout(False)
        Me.gbx_NWVPT.ResumeLayout(False)
        Me.gbx_NWVPRS.ResumeLayout(False)
        Me.gbx_NWVPST.ResumeLayout(False)
        Me.gbx_NWVPTR.ResumeLayout(False)
        Me.gbx_mainsFrequency.ResumeLayout(False)
        Me.gbx_GVPU.ResumeLayout(False)
        Me.gbx_GVPV.ResumeLayout(False)
        Me.gbx_GVPW.ResumeLayout(False)
        Me.gbx_GVPUV.ResumeLayout(False)
        Me.gbx_GVPVW.ResumeLayout(False)
        Me.gbx_GVPWU.ResumeLayout(False)
        Me.gbx_GF.ResumeLayout(False)
        Me.gbx_GCPU.ResumeLayout(False)
        Me.gbx_GCPV.ResumeLayout(False)
        Me.gbx_GCPW.ResumeLayout(False)
        Me.gbx_GKW.ResumeLayout(False)
        Me.gbx_GTCP.ResumeLayout(False)
        Me.gbx_EartCurrent.ResumeLayout(False)
        Me.gbx_RPM.ResumeLayout(False)
        Me.gbx_appPower1.ResumeLayout(False)
        Me.gbx_appPower2.ResumeLayout(False)
        Me.gbx_appPower3.ResumeLayout(False)
        Me.gbx_reacPower1.ResumeLayout(False)
        Me.gbx_reacPower2.ResumeLayout(False)
        Me.gbx_reacPower3.ResumeLayout(False)
        Me.gbx_AV.ResumeLayout(False)
        Me.gbx_WT.ResumeLayout(False)
        Me.gbx_OP.ResumeLayout(False)
        Me.gbx_OT.ResumeLayout(False)
        Me.gbx_FL.ResumeLayout(False)
        Me.gbx_CanOpyTemp.ResumeLayout(False)
        Me.boxAlarms.ResumeLayout(False)
        Me.boxAlarms.PerformLayout()
        Me.boxDigitalDate.ResumeLayout(False)
        Me.boxDigitalDate.PerformLayout()
        Me.boxDigitalClock.ResumeLayout(False)
        Me.boxDigitalClock.PerformLayout()
        Me.GTEH.ResumeLayout(False)
        Me.GTEH.PerformLayout()
        Me.GTTSEH.ResumeLayout(False)
        Me.GTTSEH.PerformLayout()
        Me.GTTSD.ResumeLayout(False)
        Me.GTTSD.PerformLayout()
        CType(Me.picBox_Gen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBox_Load, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBox_Mains, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAuto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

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
