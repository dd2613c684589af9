Partial Public Class frmMain

    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim c As System.Windows.Forms.ContextMenu
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.tmrReceiveSendModem = New System.Windows.Forms.Timer(Me.components)
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeðiþtirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.sbpComNo = New System.Windows.Forms.StatusBarPanel
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.sbpStatus = New System.Windows.Forms.StatusBarPanel
        Me.dlgOpenCheck = New System.Windows.Forms.OpenFileDialog
        Me.sbr = New System.Windows.Forms.StatusBar
        Me.sbpProgressBar = New System.Windows.Forms.StatusBarPanel
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.tmrCallModems = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLogXML = New System.Timers.Timer
        Me.tmrRecieveData = New System.Timers.Timer
        Me.tmrInternetModem = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPortOne = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrRS232 = New System.Timers.Timer
        Me.tmrReceiveAlarmModem = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPortTwo = New System.IO.Ports.SerialPort(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.btnProgramSettings = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.chkMute = New System.Windows.Forms.CheckBox
        Me.btGaugePositioning = New System.Windows.Forms.Button
        Me.btnGaugeSelection = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.btnStartSoftware = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.lstGelenAramalar = New System.Windows.Forms.ListView
        Me.dataID1 = New System.Windows.Forms.ColumnHeader
        Me.siteID = New System.Windows.Forms.ColumnHeader
        Me.time = New System.Windows.Forms.ColumnHeader
        Me.alarm = New System.Windows.Forms.ColumnHeader
        Me.grpChanges = New System.Windows.Forms.GroupBox
        Me.btnTamam = New System.Windows.Forms.Button
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.txtGSM3 = New TextBoxValidate.TextBoxValidator
        Me.txtGSM2 = New TextBoxValidate.TextBoxValidator
        Me.txtGSM1 = New TextBoxValidate.TextBoxValidator
        Me.txtTel = New TextBoxValidate.TextBoxValidator
        Me.chkGSM3 = New System.Windows.Forms.CheckBox
        Me.chkGSM2 = New System.Windows.Forms.CheckBox
        Me.chkGSM1 = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtSiteID = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtDurum = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.chkPeryodik = New System.Windows.Forms.CheckBox
        Me.txtSehir = New System.Windows.Forms.TextBox
        Me.txtAciklama = New System.Windows.Forms.TextBox
        Me.txtSantral = New System.Windows.Forms.TextBox
        Me.txtKurulus = New System.Windows.Forms.TextBox
        Me.txtModel = New System.Windows.Forms.TextBox
        Me.txtSeri = New System.Windows.Forms.TextBox
        Me.txtAlan = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.btnIptal = New System.Windows.Forms.Button
        Me.lstNoktalar = New System.Windows.Forms.ListView
        Me.Id = New System.Windows.Forms.ColumnHeader
        Me.cData = New System.Windows.Forms.ColumnHeader
        Me.sehir = New System.Windows.Forms.ColumnHeader
        Me.alan = New System.Windows.Forms.ColumnHeader
        Me.seri = New System.Windows.Forms.ColumnHeader
        Me.Site = New System.Windows.Forms.ColumnHeader
        Me.Telefon = New System.Windows.Forms.ColumnHeader
        Me.model = New System.Windows.Forms.ColumnHeader
        Me.Kurulus = New System.Windows.Forms.ColumnHeader
        Me.Santral = New System.Windows.Forms.ColumnHeader
        Me.aciklama = New System.Windows.Forms.ColumnHeader
        Me.durum = New System.Windows.Forms.ColumnHeader
        Me.PeryodikArama = New System.Windows.Forms.ColumnHeader
        Me.GSM1No = New System.Windows.Forms.ColumnHeader
        Me.GSM1Ara = New System.Windows.Forms.ColumnHeader
        Me.GSM2No = New System.Windows.Forms.ColumnHeader
        Me.GSM2Ara = New System.Windows.Forms.ColumnHeader
        Me.GSM3No = New System.Windows.Forms.ColumnHeader
        Me.GSM3Ara = New System.Windows.Forms.ColumnHeader
        Me.txtStatus = New System.Windows.Forms.ListBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnParamSettings2 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnLandMod = New System.Windows.Forms.RadioButton
        Me.grpModem = New System.Windows.Forms.GroupBox
        Me.grpDownload = New System.Windows.Forms.GroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.txtCom = New System.Windows.Forms.TextBox
        Me.txtDevName = New System.Windows.Forms.TextBox
        Me.btnOpenPRM = New System.Windows.Forms.Button
        Me.btnWritetoDevice = New System.Windows.Forms.Button
        Me.btnReport = New System.Windows.Forms.Button
        Me.ChkBoxArsiv = New System.Windows.Forms.CheckBox
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.chkGPRS = New System.Windows.Forms.CheckBox
        Me.btnDailyCall = New System.Windows.Forms.Button
        Me.cmbDakika = New System.Windows.Forms.ComboBox
        Me.btnDailyStop = New System.Windows.Forms.Button
        Me.cmbSaat = New System.Windows.Forms.ComboBox
        Me.btnKaydet = New System.Windows.Forms.Button
        Me.chkMainPeryodik = New System.Windows.Forms.CheckBox
        Me.btnKapat = New System.Windows.Forms.Button
        Me.btnCall = New System.Windows.Forms.Button
        Me.txtMainTel = New System.Windows.Forms.TextBox
        Me.txtMainAlan = New System.Windows.Forms.TextBox
        Me.txtMerkez = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnChange = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnIncoming = New System.Windows.Forms.Button
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.btnConnect = New System.Windows.Forms.Button
        Me.btnDisconnect = New System.Windows.Forms.Button
        Me.btnModem = New System.Windows.Forms.RadioButton
        Me.btnLocal = New System.Windows.Forms.RadioButton
        c = New System.Windows.Forms.ContextMenu
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.sbpComNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpProgressBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrLogXML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrRecieveData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrRS232, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.grpChanges.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpModem.SuspendLayout()
        Me.grpDownload.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SuspendLayout()
        '
        'c
        '
        c.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3})
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        resources.ApplyResources(Me.MenuItem3, "MenuItem3")
        '
        'tmrReceiveSendModem
        '
        Me.tmrReceiveSendModem.Interval = 1150
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Magenta
        Me.imgList.Images.SetKeyName(0, "")
        Me.imgList.Images.SetKeyName(1, "")
        Me.imgList.Images.SetKeyName(2, "")
        Me.imgList.Images.SetKeyName(3, "")
        Me.imgList.Images.SetKeyName(4, "")
        Me.imgList.Images.SetKeyName(5, "")
        Me.imgList.Images.SetKeyName(6, "")
        Me.imgList.Images.SetKeyName(7, "")
        Me.imgList.Images.SetKeyName(8, "")
        Me.imgList.Images.SetKeyName(9, "")
        Me.imgList.Images.SetKeyName(10, "")
        Me.imgList.Images.SetKeyName(11, "")
        Me.imgList.Images.SetKeyName(12, "")
        Me.imgList.Images.SetKeyName(13, "")
        Me.imgList.Images.SetKeyName(14, "")
        Me.imgList.Images.SetKeyName(15, "")
        Me.imgList.Images.SetKeyName(16, "")
        Me.imgList.Images.SetKeyName(17, "")
        Me.imgList.Images.SetKeyName(18, "")
        Me.imgList.Images.SetKeyName(19, "")
        Me.imgList.Images.SetKeyName(20, "")
        Me.imgList.Images.SetKeyName(21, "")
        Me.imgList.Images.SetKeyName(22, "")
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        resources.ApplyResources(Me.MenuItem5, "MenuItem5")
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 0
        resources.ApplyResources(Me.MenuItem4, "MenuItem4")
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        resources.ApplyResources(Me.NotifyIcon1, "NotifyIcon1")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeðiþtirToolStripMenuItem, Me.SilToolStripMenuItem, Me.DetailsToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'DeðiþtirToolStripMenuItem
        '
        Me.DeðiþtirToolStripMenuItem.Name = "DeðiþtirToolStripMenuItem"
        resources.ApplyResources(Me.DeðiþtirToolStripMenuItem, "DeðiþtirToolStripMenuItem")
        '
        'SilToolStripMenuItem
        '
        Me.SilToolStripMenuItem.Name = "SilToolStripMenuItem"
        resources.ApplyResources(Me.SilToolStripMenuItem, "SilToolStripMenuItem")
        '
        'DetailsToolStripMenuItem
        '
        Me.DetailsToolStripMenuItem.Name = "DetailsToolStripMenuItem"
        resources.ApplyResources(Me.DetailsToolStripMenuItem, "DetailsToolStripMenuItem")
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = -1
        resources.ApplyResources(Me.MenuItem17, "MenuItem17")
        '
        'sbpComNo
        '
        resources.ApplyResources(Me.sbpComNo, "sbpComNo")
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 0
        resources.ApplyResources(Me.MenuItem19, "MenuItem19")
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = -1
        Me.MenuItem16.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem19, Me.MenuItem18})
        resources.ApplyResources(Me.MenuItem16, "MenuItem16")
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 1
        resources.ApplyResources(Me.MenuItem18, "MenuItem18")
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = -1
        resources.ApplyResources(Me.MenuItem7, "MenuItem7")
        '
        'sbpStatus
        '
        resources.ApplyResources(Me.sbpStatus, "sbpStatus")
        Me.sbpStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        '
        'sbr
        '
        Me.sbr.CausesValidation = False
        resources.ApplyResources(Me.sbr, "sbr")
        Me.sbr.Name = "sbr"
        Me.sbr.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpComNo, Me.sbpStatus, Me.sbpProgressBar})
        Me.sbr.ShowPanels = True
        Me.sbr.SizingGrip = False
        '
        'sbpProgressBar
        '
        Me.sbpProgressBar.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        resources.ApplyResources(Me.sbpProgressBar, "sbpProgressBar")
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem35})
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6})
        resources.ApplyResources(Me.MenuItem2, "MenuItem2")
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 0
        resources.ApplyResources(Me.MenuItem6, "MenuItem6")
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 1
        Me.MenuItem35.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem37})
        resources.ApplyResources(Me.MenuItem35, "MenuItem35")
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 0
        resources.ApplyResources(Me.MenuItem37, "MenuItem37")
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = -1
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.MenuItem5})
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Step = 1
        '
        'tmrCallModems
        '
        Me.tmrCallModems.Interval = 1000
        '
        'tmrLogXML
        '
        Me.tmrLogXML.Enabled = True
        Me.tmrLogXML.Interval = 30000
        Me.tmrLogXML.SynchronizingObject = Me
        '
        'tmrRecieveData
        '
        Me.tmrRecieveData.Interval = 50
        Me.tmrRecieveData.SynchronizingObject = Me
        '
        'tmrInternetModem
        '
        Me.tmrInternetModem.Enabled = True
        Me.tmrInternetModem.Interval = 1000
        '
        'SerialPortOne
        '
        Me.SerialPortOne.DtrEnable = True
        '
        'tmrRS232
        '
        Me.tmrRS232.Interval = 50
        Me.tmrRS232.SynchronizingObject = Me
        '
        'tmrReceiveAlarmModem
        '
        Me.tmrReceiveAlarmModem.Interval = 1000
        '
        'SerialPortTwo
        '
        Me.SerialPortTwo.PortName = "COM2"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnProgramSettings)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'btnProgramSettings
        '
        Me.btnProgramSettings.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnProgramSettings, "btnProgramSettings")
        Me.btnProgramSettings.Name = "btnProgramSettings"
        Me.btnProgramSettings.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckBox1)
        Me.GroupBox4.Controls.Add(Me.chkMute)
        Me.GroupBox4.Controls.Add(Me.btGaugePositioning)
        Me.GroupBox4.Controls.Add(Me.btnGaugeSelection)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'chkMute
        '
        resources.ApplyResources(Me.chkMute, "chkMute")
        Me.chkMute.Name = "chkMute"
        '
        'btGaugePositioning
        '
        Me.btGaugePositioning.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btGaugePositioning, "btGaugePositioning")
        Me.btGaugePositioning.Name = "btGaugePositioning"
        Me.btGaugePositioning.UseVisualStyleBackColor = False
        '
        'btnGaugeSelection
        '
        Me.btnGaugeSelection.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnGaugeSelection, "btnGaugeSelection")
        Me.btnGaugeSelection.Name = "btnGaugeSelection"
        Me.btnGaugeSelection.UseVisualStyleBackColor = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnStartSoftware)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'btnStartSoftware
        '
        resources.ApplyResources(Me.btnStartSoftware, "btnStartSoftware")
        Me.btnStartSoftware.BackColor = System.Drawing.SystemColors.Control
        Me.btnStartSoftware.ForeColor = System.Drawing.Color.Black
        Me.btnStartSoftware.Name = "btnStartSoftware"
        Me.btnStartSoftware.UseVisualStyleBackColor = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Button1)
        Me.GroupBox8.Controls.Add(Me.lstGelenAramalar)
        Me.GroupBox8.Controls.Add(Me.grpChanges)
        Me.GroupBox8.Controls.Add(Me.lstNoktalar)
        Me.GroupBox8.Controls.Add(Me.txtStatus)
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lstGelenAramalar
        '
        Me.lstGelenAramalar.AllowColumnReorder = True
        Me.lstGelenAramalar.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.dataID1, Me.siteID, Me.time, Me.alarm})
        Me.lstGelenAramalar.FullRowSelect = True
        Me.lstGelenAramalar.GridLines = True
        resources.ApplyResources(Me.lstGelenAramalar, "lstGelenAramalar")
        Me.lstGelenAramalar.MultiSelect = False
        Me.lstGelenAramalar.Name = "lstGelenAramalar"
        Me.lstGelenAramalar.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstGelenAramalar.UseCompatibleStateImageBehavior = False
        Me.lstGelenAramalar.View = System.Windows.Forms.View.Details
        '
        'dataID1
        '
        resources.ApplyResources(Me.dataID1, "dataID1")
        '
        'siteID
        '
        resources.ApplyResources(Me.siteID, "siteID")
        '
        'time
        '
        resources.ApplyResources(Me.time, "time")
        '
        'alarm
        '
        resources.ApplyResources(Me.alarm, "alarm")
        '
        'grpChanges
        '
        Me.grpChanges.Controls.Add(Me.btnTamam)
        Me.grpChanges.Controls.Add(Me.GroupBox9)
        Me.grpChanges.Controls.Add(Me.btnIptal)
        resources.ApplyResources(Me.grpChanges, "grpChanges")
        Me.grpChanges.Name = "grpChanges"
        Me.grpChanges.TabStop = False
        '
        'btnTamam
        '
        resources.ApplyResources(Me.btnTamam, "btnTamam")
        Me.btnTamam.Name = "btnTamam"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.txtGSM3)
        Me.GroupBox9.Controls.Add(Me.txtGSM2)
        Me.GroupBox9.Controls.Add(Me.txtGSM1)
        Me.GroupBox9.Controls.Add(Me.txtTel)
        Me.GroupBox9.Controls.Add(Me.chkGSM3)
        Me.GroupBox9.Controls.Add(Me.chkGSM2)
        Me.GroupBox9.Controls.Add(Me.chkGSM1)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.Label15)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.txtSiteID)
        Me.GroupBox9.Controls.Add(Me.Label13)
        Me.GroupBox9.Controls.Add(Me.txtDurum)
        Me.GroupBox9.Controls.Add(Me.Label12)
        Me.GroupBox9.Controls.Add(Me.chkPeryodik)
        Me.GroupBox9.Controls.Add(Me.txtSehir)
        Me.GroupBox9.Controls.Add(Me.txtAciklama)
        Me.GroupBox9.Controls.Add(Me.txtSantral)
        Me.GroupBox9.Controls.Add(Me.txtKurulus)
        Me.GroupBox9.Controls.Add(Me.txtModel)
        Me.GroupBox9.Controls.Add(Me.txtSeri)
        Me.GroupBox9.Controls.Add(Me.txtAlan)
        Me.GroupBox9.Controls.Add(Me.Label8)
        Me.GroupBox9.Controls.Add(Me.Label7)
        Me.GroupBox9.Controls.Add(Me.Label6)
        Me.GroupBox9.Controls.Add(Me.Label5)
        Me.GroupBox9.Controls.Add(Me.Label4)
        Me.GroupBox9.Controls.Add(Me.Label9)
        Me.GroupBox9.Controls.Add(Me.Label10)
        Me.GroupBox9.Controls.Add(Me.Label11)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'txtGSM3
        '
        Me.txtGSM3.ErrorBackColor = System.Drawing.Color.Red
        Me.txtGSM3.ErrorForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtGSM3, "txtGSM3")
        Me.txtGSM3.Name = "txtGSM3"
        Me.txtGSM3.Required = False
        Me.txtGSM3.Validation = "^\+?[0-9]*\,?[0-9]*$"
        '
        'txtGSM2
        '
        Me.txtGSM2.ErrorBackColor = System.Drawing.Color.Red
        Me.txtGSM2.ErrorForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtGSM2, "txtGSM2")
        Me.txtGSM2.Name = "txtGSM2"
        Me.txtGSM2.Required = False
        Me.txtGSM2.Validation = "^\+?[0-9]*\,?[0-9]*$"
        '
        'txtGSM1
        '
        Me.txtGSM1.ErrorBackColor = System.Drawing.Color.Red
        Me.txtGSM1.ErrorForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtGSM1, "txtGSM1")
        Me.txtGSM1.Name = "txtGSM1"
        Me.txtGSM1.Required = False
        Me.txtGSM1.Validation = "^\+?[0-9]*\,?[0-9]*$"
        '
        'txtTel
        '
        Me.txtTel.ErrorBackColor = System.Drawing.Color.Red
        Me.txtTel.ErrorForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtTel, "txtTel")
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Required = False
        Me.txtTel.Validation = "^\+?[0-9]*\,?[0-9]*$"
        '
        'chkGSM3
        '
        resources.ApplyResources(Me.chkGSM3, "chkGSM3")
        Me.chkGSM3.Name = "chkGSM3"
        Me.chkGSM3.UseVisualStyleBackColor = True
        '
        'chkGSM2
        '
        resources.ApplyResources(Me.chkGSM2, "chkGSM2")
        Me.chkGSM2.Name = "chkGSM2"
        Me.chkGSM2.UseVisualStyleBackColor = True
        '
        'chkGSM1
        '
        resources.ApplyResources(Me.chkGSM1, "chkGSM1")
        Me.chkGSM1.Name = "chkGSM1"
        Me.chkGSM1.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'txtSiteID
        '
        resources.ApplyResources(Me.txtSiteID, "txtSiteID")
        Me.txtSiteID.Name = "txtSiteID"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'txtDurum
        '
        resources.ApplyResources(Me.txtDurum, "txtDurum")
        Me.txtDurum.Name = "txtDurum"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'chkPeryodik
        '
        resources.ApplyResources(Me.chkPeryodik, "chkPeryodik")
        Me.chkPeryodik.Name = "chkPeryodik"
        Me.chkPeryodik.UseVisualStyleBackColor = True
        '
        'txtSehir
        '
        resources.ApplyResources(Me.txtSehir, "txtSehir")
        Me.txtSehir.Name = "txtSehir"
        '
        'txtAciklama
        '
        resources.ApplyResources(Me.txtAciklama, "txtAciklama")
        Me.txtAciklama.Name = "txtAciklama"
        '
        'txtSantral
        '
        resources.ApplyResources(Me.txtSantral, "txtSantral")
        Me.txtSantral.Name = "txtSantral"
        '
        'txtKurulus
        '
        resources.ApplyResources(Me.txtKurulus, "txtKurulus")
        Me.txtKurulus.Name = "txtKurulus"
        '
        'txtModel
        '
        resources.ApplyResources(Me.txtModel, "txtModel")
        Me.txtModel.Name = "txtModel"
        '
        'txtSeri
        '
        resources.ApplyResources(Me.txtSeri, "txtSeri")
        Me.txtSeri.Name = "txtSeri"
        '
        'txtAlan
        '
        resources.ApplyResources(Me.txtAlan, "txtAlan")
        Me.txtAlan.Name = "txtAlan"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'btnIptal
        '
        resources.ApplyResources(Me.btnIptal, "btnIptal")
        Me.btnIptal.Name = "btnIptal"
        '
        'lstNoktalar
        '
        Me.lstNoktalar.AllowColumnReorder = True
        Me.lstNoktalar.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Id, Me.cData, Me.sehir, Me.alan, Me.seri, Me.Site, Me.Telefon, Me.model, Me.Kurulus, Me.Santral, Me.aciklama, Me.durum, Me.PeryodikArama, Me.GSM1No, Me.GSM1Ara, Me.GSM2No, Me.GSM2Ara, Me.GSM3No, Me.GSM3Ara})
        Me.lstNoktalar.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstNoktalar.FullRowSelect = True
        Me.lstNoktalar.GridLines = True
        resources.ApplyResources(Me.lstNoktalar, "lstNoktalar")
        Me.lstNoktalar.MultiSelect = False
        Me.lstNoktalar.Name = "lstNoktalar"
        Me.lstNoktalar.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstNoktalar.UseCompatibleStateImageBehavior = False
        Me.lstNoktalar.View = System.Windows.Forms.View.Details
        '
        'Id
        '
        resources.ApplyResources(Me.Id, "Id")
        '
        'cData
        '
        resources.ApplyResources(Me.cData, "cData")
        '
        'sehir
        '
        resources.ApplyResources(Me.sehir, "sehir")
        '
        'alan
        '
        resources.ApplyResources(Me.alan, "alan")
        '
        'seri
        '
        resources.ApplyResources(Me.seri, "seri")
        '
        'Site
        '
        resources.ApplyResources(Me.Site, "Site")
        '
        'Telefon
        '
        resources.ApplyResources(Me.Telefon, "Telefon")
        '
        'model
        '
        resources.ApplyResources(Me.model, "model")
        '
        'Kurulus
        '
        resources.ApplyResources(Me.Kurulus, "Kurulus")
        '
        'Santral
        '
        resources.ApplyResources(Me.Santral, "Santral")
        '
        'aciklama
        '
        resources.ApplyResources(Me.aciklama, "aciklama")
        '
        'durum
        '
        resources.ApplyResources(Me.durum, "durum")
        '
        'PeryodikArama
        '
        resources.ApplyResources(Me.PeryodikArama, "PeryodikArama")
        '
        'GSM1No
        '
        resources.ApplyResources(Me.GSM1No, "GSM1No")
        '
        'GSM1Ara
        '
        resources.ApplyResources(Me.GSM1Ara, "GSM1Ara")
        '
        'GSM2No
        '
        resources.ApplyResources(Me.GSM2No, "GSM2No")
        '
        'GSM2Ara
        '
        resources.ApplyResources(Me.GSM2Ara, "GSM2Ara")
        '
        'GSM3No
        '
        resources.ApplyResources(Me.GSM3No, "GSM3No")
        '
        'GSM3Ara
        '
        resources.ApplyResources(Me.GSM3Ara, "GSM3Ara")
        '
        'txtStatus
        '
        resources.ApplyResources(Me.txtStatus, "txtStatus")
        Me.txtStatus.BackColor = System.Drawing.SystemColors.MenuText
        Me.txtStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtStatus.FormattingEnabled = True
        Me.txtStatus.Name = "txtStatus"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Button2)
        Me.GroupBox6.Controls.Add(Me.btnParamSettings2)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnParamSettings2
        '
        resources.ApplyResources(Me.btnParamSettings2, "btnParamSettings2")
        Me.btnParamSettings2.Name = "btnParamSettings2"
        Me.btnParamSettings2.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnLandMod)
        Me.GroupBox1.Controls.Add(Me.grpModem)
        Me.GroupBox1.Controls.Add(Me.GroupBox10)
        Me.GroupBox1.Controls.Add(Me.btnModem)
        Me.GroupBox1.Controls.Add(Me.btnLocal)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btnLandMod
        '
        resources.ApplyResources(Me.btnLandMod, "btnLandMod")
        Me.btnLandMod.Name = "btnLandMod"
        '
        'grpModem
        '
        Me.grpModem.Controls.Add(Me.grpDownload)
        Me.grpModem.Controls.Add(Me.ChkBoxArsiv)
        Me.grpModem.Controls.Add(Me.DateTimePicker1)
        Me.grpModem.Controls.Add(Me.GroupBox11)
        Me.grpModem.Controls.Add(Me.btnKapat)
        Me.grpModem.Controls.Add(Me.btnCall)
        Me.grpModem.Controls.Add(Me.txtMainTel)
        Me.grpModem.Controls.Add(Me.txtMainAlan)
        Me.grpModem.Controls.Add(Me.txtMerkez)
        Me.grpModem.Controls.Add(Me.Label3)
        Me.grpModem.Controls.Add(Me.Label2)
        Me.grpModem.Controls.Add(Me.Label1)
        Me.grpModem.Controls.Add(Me.btnChange)
        Me.grpModem.Controls.Add(Me.btnAdd)
        Me.grpModem.Controls.Add(Me.btnIncoming)
        resources.ApplyResources(Me.grpModem, "grpModem")
        Me.grpModem.Name = "grpModem"
        Me.grpModem.TabStop = False
        '
        'grpDownload
        '
        Me.grpDownload.Controls.Add(Me.TextBox1)
        Me.grpDownload.Controls.Add(Me.LinkLabel1)
        Me.grpDownload.Controls.Add(Me.txtCom)
        Me.grpDownload.Controls.Add(Me.txtDevName)
        Me.grpDownload.Controls.Add(Me.btnOpenPRM)
        Me.grpDownload.Controls.Add(Me.btnWritetoDevice)
        Me.grpDownload.Controls.Add(Me.btnReport)
        resources.ApplyResources(Me.grpDownload, "grpDownload")
        Me.grpDownload.Name = "grpDownload"
        Me.grpDownload.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.ForeColor = System.Drawing.Color.White
        Me.TextBox1.Name = "TextBox1"
        '
        'LinkLabel1
        '
        resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        '
        'txtCom
        '
        resources.ApplyResources(Me.txtCom, "txtCom")
        Me.txtCom.Name = "txtCom"
        '
        'txtDevName
        '
        resources.ApplyResources(Me.txtDevName, "txtDevName")
        Me.txtDevName.Name = "txtDevName"
        '
        'btnOpenPRM
        '
        resources.ApplyResources(Me.btnOpenPRM, "btnOpenPRM")
        Me.btnOpenPRM.Name = "btnOpenPRM"
        '
        'btnWritetoDevice
        '
        resources.ApplyResources(Me.btnWritetoDevice, "btnWritetoDevice")
        Me.btnWritetoDevice.Name = "btnWritetoDevice"
        '
        'btnReport
        '
        resources.ApplyResources(Me.btnReport, "btnReport")
        Me.btnReport.Name = "btnReport"
        '
        'ChkBoxArsiv
        '
        resources.ApplyResources(Me.ChkBoxArsiv, "ChkBoxArsiv")
        Me.ChkBoxArsiv.Name = "ChkBoxArsiv"
        Me.ChkBoxArsiv.UseVisualStyleBackColor = True
        '
        'DateTimePicker1
        '
        resources.ApplyResources(Me.DateTimePicker1, "DateTimePicker1")
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Name = "DateTimePicker1"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.chkGPRS)
        Me.GroupBox11.Controls.Add(Me.btnDailyCall)
        Me.GroupBox11.Controls.Add(Me.cmbDakika)
        Me.GroupBox11.Controls.Add(Me.btnDailyStop)
        Me.GroupBox11.Controls.Add(Me.cmbSaat)
        Me.GroupBox11.Controls.Add(Me.btnKaydet)
        Me.GroupBox11.Controls.Add(Me.chkMainPeryodik)
        resources.ApplyResources(Me.GroupBox11, "GroupBox11")
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.TabStop = False
        '
        'chkGPRS
        '
        resources.ApplyResources(Me.chkGPRS, "chkGPRS")
        Me.chkGPRS.Name = "chkGPRS"
        Me.chkGPRS.UseVisualStyleBackColor = True
        '
        'btnDailyCall
        '
        resources.ApplyResources(Me.btnDailyCall, "btnDailyCall")
        Me.btnDailyCall.ImageList = Me.imgList
        Me.btnDailyCall.Name = "btnDailyCall"
        '
        'cmbDakika
        '
        Me.cmbDakika.FormattingEnabled = True
        Me.cmbDakika.Items.AddRange(New Object() {resources.GetString("cmbDakika.Items"), resources.GetString("cmbDakika.Items1"), resources.GetString("cmbDakika.Items2"), resources.GetString("cmbDakika.Items3"), resources.GetString("cmbDakika.Items4"), resources.GetString("cmbDakika.Items5"), resources.GetString("cmbDakika.Items6"), resources.GetString("cmbDakika.Items7"), resources.GetString("cmbDakika.Items8"), resources.GetString("cmbDakika.Items9"), resources.GetString("cmbDakika.Items10"), resources.GetString("cmbDakika.Items11"), resources.GetString("cmbDakika.Items12"), resources.GetString("cmbDakika.Items13"), resources.GetString("cmbDakika.Items14"), resources.GetString("cmbDakika.Items15"), resources.GetString("cmbDakika.Items16"), resources.GetString("cmbDakika.Items17"), resources.GetString("cmbDakika.Items18"), resources.GetString("cmbDakika.Items19"), resources.GetString("cmbDakika.Items20"), resources.GetString("cmbDakika.Items21"), resources.GetString("cmbDakika.Items22"), resources.GetString("cmbDakika.Items23"), resources.GetString("cmbDakika.Items24"), resources.GetString("cmbDakika.Items25"), resources.GetString("cmbDakika.Items26"), resources.GetString("cmbDakika.Items27"), resources.GetString("cmbDakika.Items28"), resources.GetString("cmbDakika.Items29"), resources.GetString("cmbDakika.Items30"), resources.GetString("cmbDakika.Items31"), resources.GetString("cmbDakika.Items32"), resources.GetString("cmbDakika.Items33"), resources.GetString("cmbDakika.Items34"), resources.GetString("cmbDakika.Items35"), resources.GetString("cmbDakika.Items36"), resources.GetString("cmbDakika.Items37"), resources.GetString("cmbDakika.Items38"), resources.GetString("cmbDakika.Items39"), resources.GetString("cmbDakika.Items40"), resources.GetString("cmbDakika.Items41"), resources.GetString("cmbDakika.Items42"), resources.GetString("cmbDakika.Items43"), resources.GetString("cmbDakika.Items44"), resources.GetString("cmbDakika.Items45"), resources.GetString("cmbDakika.Items46"), resources.GetString("cmbDakika.Items47"), resources.GetString("cmbDakika.Items48"), resources.GetString("cmbDakika.Items49"), resources.GetString("cmbDakika.Items50"), resources.GetString("cmbDakika.Items51"), resources.GetString("cmbDakika.Items52"), resources.GetString("cmbDakika.Items53"), resources.GetString("cmbDakika.Items54"), resources.GetString("cmbDakika.Items55"), resources.GetString("cmbDakika.Items56"), resources.GetString("cmbDakika.Items57"), resources.GetString("cmbDakika.Items58"), resources.GetString("cmbDakika.Items59")})
        resources.ApplyResources(Me.cmbDakika, "cmbDakika")
        Me.cmbDakika.Name = "cmbDakika"
        '
        'btnDailyStop
        '
        resources.ApplyResources(Me.btnDailyStop, "btnDailyStop")
        Me.btnDailyStop.ImageList = Me.imgList
        Me.btnDailyStop.Name = "btnDailyStop"
        '
        'cmbSaat
        '
        Me.cmbSaat.FormattingEnabled = True
        Me.cmbSaat.Items.AddRange(New Object() {resources.GetString("cmbSaat.Items"), resources.GetString("cmbSaat.Items1"), resources.GetString("cmbSaat.Items2"), resources.GetString("cmbSaat.Items3"), resources.GetString("cmbSaat.Items4"), resources.GetString("cmbSaat.Items5"), resources.GetString("cmbSaat.Items6"), resources.GetString("cmbSaat.Items7"), resources.GetString("cmbSaat.Items8"), resources.GetString("cmbSaat.Items9"), resources.GetString("cmbSaat.Items10"), resources.GetString("cmbSaat.Items11"), resources.GetString("cmbSaat.Items12"), resources.GetString("cmbSaat.Items13"), resources.GetString("cmbSaat.Items14"), resources.GetString("cmbSaat.Items15"), resources.GetString("cmbSaat.Items16"), resources.GetString("cmbSaat.Items17"), resources.GetString("cmbSaat.Items18"), resources.GetString("cmbSaat.Items19"), resources.GetString("cmbSaat.Items20"), resources.GetString("cmbSaat.Items21"), resources.GetString("cmbSaat.Items22"), resources.GetString("cmbSaat.Items23")})
        resources.ApplyResources(Me.cmbSaat, "cmbSaat")
        Me.cmbSaat.Name = "cmbSaat"
        '
        'btnKaydet
        '
        resources.ApplyResources(Me.btnKaydet, "btnKaydet")
        Me.btnKaydet.ImageList = Me.imgList
        Me.btnKaydet.Name = "btnKaydet"
        '
        'chkMainPeryodik
        '
        resources.ApplyResources(Me.chkMainPeryodik, "chkMainPeryodik")
        Me.chkMainPeryodik.Name = "chkMainPeryodik"
        Me.chkMainPeryodik.UseVisualStyleBackColor = True
        '
        'btnKapat
        '
        resources.ApplyResources(Me.btnKapat, "btnKapat")
        Me.btnKapat.Name = "btnKapat"
        Me.btnKapat.UseVisualStyleBackColor = True
        '
        'btnCall
        '
        resources.ApplyResources(Me.btnCall, "btnCall")
        Me.btnCall.ImageList = Me.imgList
        Me.btnCall.Name = "btnCall"
        '
        'txtMainTel
        '
        resources.ApplyResources(Me.txtMainTel, "txtMainTel")
        Me.txtMainTel.Name = "txtMainTel"
        '
        'txtMainAlan
        '
        resources.ApplyResources(Me.txtMainAlan, "txtMainAlan")
        Me.txtMainAlan.Name = "txtMainAlan"
        '
        'txtMerkez
        '
        resources.ApplyResources(Me.txtMerkez, "txtMerkez")
        Me.txtMerkez.Name = "txtMerkez"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btnChange
        '
        resources.ApplyResources(Me.btnChange, "btnChange")
        Me.btnChange.Name = "btnChange"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.ImageList = Me.imgList
        Me.btnAdd.Name = "btnAdd"
        '
        'btnIncoming
        '
        resources.ApplyResources(Me.btnIncoming, "btnIncoming")
        Me.btnIncoming.Name = "btnIncoming"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.btnConnect)
        Me.GroupBox10.Controls.Add(Me.btnDisconnect)
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.TabStop = False
        '
        'btnConnect
        '
        Me.btnConnect.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnConnect, "btnConnect")
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.UseVisualStyleBackColor = False
        '
        'btnDisconnect
        '
        Me.btnDisconnect.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnDisconnect, "btnDisconnect")
        Me.btnDisconnect.Name = "btnDisconnect"
        Me.btnDisconnect.UseVisualStyleBackColor = False
        '
        'btnModem
        '
        resources.ApplyResources(Me.btnModem, "btnModem")
        Me.btnModem.Name = "btnModem"
        '
        'btnLocal
        '
        Me.btnLocal.Checked = True
        resources.ApplyResources(Me.btnLocal, "btnLocal")
        Me.btnLocal.Name = "btnLocal"
        Me.btnLocal.TabStop = True
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.sbr)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.GroupBox6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmMain"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.sbpComNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpProgressBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrLogXML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrRecieveData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrRS232, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.grpChanges.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpModem.ResumeLayout(False)
        Me.grpModem.PerformLayout()
        Me.grpDownload.ResumeLayout(False)
        Me.grpDownload.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
