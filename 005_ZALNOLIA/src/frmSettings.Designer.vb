<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.cmbComPort = New System.Windows.Forms.ComboBox()
        Me.pnlTreeView = New System.Windows.Forms.Panel()
        Me.tvDeviceList = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAutoAdjust = New System.Windows.Forms.CheckBox()
        Me.chkSameGSM = New System.Windows.Forms.RadioButton()
        Me.lblComPort = New System.Windows.Forms.Label()
        Me.cmbGSMport = New System.Windows.Forms.ComboBox()
        Me.chkAudibleWarning = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMaxDataSize = New System.Windows.Forms.TextBox()
        Me.lblMaxDataSize = New System.Windows.Forms.Label()
        Me.cmbLanguages = New System.Windows.Forms.ComboBox()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.chkWakeUp = New System.Windows.Forms.CheckBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.lblSoundFile = New System.Windows.Forms.Label()
        Me.txtSoundFile = New System.Windows.Forms.TextBox()
        Me.cmbDevice = New System.Windows.Forms.ComboBox()
        Me.chkGSM = New System.Windows.Forms.RadioButton()
        Me.grpInit = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkGSMnone = New System.Windows.Forms.RadioButton()
        Me.lblDeviceInfo = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.pnlTreeView.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpInit.SuspendLayout()
        Me.SuspendLayout()
        '
        'dlgOpen
        '
        '
        'cmbComPort
        '
        Me.cmbComPort.BackColor = System.Drawing.Color.White
        Me.cmbComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbComPort, "cmbComPort")
        Me.cmbComPort.Name = "cmbComPort"
        '
        'pnlTreeView
        '
        Me.pnlTreeView.BackColor = System.Drawing.Color.White
        Me.pnlTreeView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTreeView.Controls.Add(Me.tvDeviceList)
        Me.pnlTreeView.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.pnlTreeView, "pnlTreeView")
        Me.pnlTreeView.Name = "pnlTreeView"
        '
        'tvDeviceList
        '
        Me.tvDeviceList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.tvDeviceList, "tvDeviceList")
        Me.tvDeviceList.ForeColor = System.Drawing.Color.Black
        Me.tvDeviceList.Name = "tvDeviceList"
        Me.tvDeviceList.Nodes.AddRange(New System.Windows.Forms.TreeNode() {CType(resources.GetObject("tvDeviceList.Nodes"), System.Windows.Forms.TreeNode), CType(resources.GetObject("tvDeviceList.Nodes1"), System.Windows.Forms.TreeNode), CType(resources.GetObject("tvDeviceList.Nodes2"), System.Windows.Forms.TreeNode), CType(resources.GetObject("tvDeviceList.Nodes3"), System.Windows.Forms.TreeNode)})
        Me.tvDeviceList.ShowNodeToolTips = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'chkAutoAdjust
        '
        Me.chkAutoAdjust.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.chkAutoAdjust, "chkAutoAdjust")
        Me.chkAutoAdjust.Name = "chkAutoAdjust"
        Me.chkAutoAdjust.UseVisualStyleBackColor = False
        '
        'chkSameGSM
        '
        resources.ApplyResources(Me.chkSameGSM, "chkSameGSM")
        Me.chkSameGSM.Name = "chkSameGSM"
        Me.chkSameGSM.UseVisualStyleBackColor = True
        '
        'lblComPort
        '
        resources.ApplyResources(Me.lblComPort, "lblComPort")
        Me.lblComPort.Name = "lblComPort"
        '
        'cmbGSMport
        '
        Me.cmbGSMport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbGSMport, "cmbGSMport")
        Me.cmbGSMport.Name = "cmbGSMport"
        '
        'chkAudibleWarning
        '
        Me.chkAudibleWarning.BackColor = System.Drawing.Color.White
        Me.chkAudibleWarning.Checked = True
        Me.chkAudibleWarning.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkAudibleWarning, "chkAudibleWarning")
        Me.chkAudibleWarning.Name = "chkAudibleWarning"
        Me.chkAudibleWarning.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtMaxDataSize)
        Me.GroupBox1.Controls.Add(Me.lblMaxDataSize)
        Me.GroupBox1.Controls.Add(Me.cmbLanguages)
        Me.GroupBox1.Controls.Add(Me.lblLanguage)
        Me.GroupBox1.Controls.Add(Me.chkWakeUp)
        Me.GroupBox1.Controls.Add(Me.cmdBrowse)
        Me.GroupBox1.Controls.Add(Me.lblSoundFile)
        Me.GroupBox1.Controls.Add(Me.chkAudibleWarning)
        Me.GroupBox1.Controls.Add(Me.chkAutoAdjust)
        Me.GroupBox1.Controls.Add(Me.txtSoundFile)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txtMaxDataSize
        '
        resources.ApplyResources(Me.txtMaxDataSize, "txtMaxDataSize")
        Me.txtMaxDataSize.Name = "txtMaxDataSize"
        '
        'lblMaxDataSize
        '
        resources.ApplyResources(Me.lblMaxDataSize, "lblMaxDataSize")
        Me.lblMaxDataSize.Name = "lblMaxDataSize"
        '
        'cmbLanguages
        '
        Me.cmbLanguages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbLanguages, "cmbLanguages")
        Me.cmbLanguages.Name = "cmbLanguages"
        '
        'lblLanguage
        '
        resources.ApplyResources(Me.lblLanguage, "lblLanguage")
        Me.lblLanguage.Name = "lblLanguage"
        '
        'chkWakeUp
        '
        Me.chkWakeUp.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.chkWakeUp, "chkWakeUp")
        Me.chkWakeUp.Name = "chkWakeUp"
        Me.chkWakeUp.UseVisualStyleBackColor = False
        '
        'cmdBrowse
        '
        resources.ApplyResources(Me.cmdBrowse, "cmdBrowse")
        Me.cmdBrowse.Name = "cmdBrowse"
        '
        'lblSoundFile
        '
        resources.ApplyResources(Me.lblSoundFile, "lblSoundFile")
        Me.lblSoundFile.Name = "lblSoundFile"
        '
        'txtSoundFile
        '
        resources.ApplyResources(Me.txtSoundFile, "txtSoundFile")
        Me.txtSoundFile.Name = "txtSoundFile"
        '
        'cmbDevice
        '
        Me.cmbDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDevice, "cmbDevice")
        Me.cmbDevice.Name = "cmbDevice"
        '
        'chkGSM
        '
        resources.ApplyResources(Me.chkGSM, "chkGSM")
        Me.chkGSM.Name = "chkGSM"
        Me.chkGSM.TabStop = True
        Me.chkGSM.UseVisualStyleBackColor = True
        '
        'grpInit
        '
        Me.grpInit.Controls.Add(Me.Label4)
        Me.grpInit.Controls.Add(Me.cmbComPort)
        Me.grpInit.Controls.Add(Me.cmbDevice)
        Me.grpInit.Controls.Add(Me.cmbGSMport)
        Me.grpInit.Controls.Add(Me.chkSameGSM)
        Me.grpInit.Controls.Add(Me.chkGSM)
        Me.grpInit.Controls.Add(Me.Label3)
        Me.grpInit.Controls.Add(Me.lblComPort)
        Me.grpInit.Controls.Add(Me.chkGSMnone)
        resources.ApplyResources(Me.grpInit, "grpInit")
        Me.grpInit.Name = "grpInit"
        Me.grpInit.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'chkGSMnone
        '
        resources.ApplyResources(Me.chkGSMnone, "chkGSMnone")
        Me.chkGSMnone.Checked = True
        Me.chkGSMnone.Name = "chkGSMnone"
        Me.chkGSMnone.TabStop = True
        Me.chkGSMnone.UseVisualStyleBackColor = True
        '
        'lblDeviceInfo
        '
        resources.ApplyResources(Me.lblDeviceInfo, "lblDeviceInfo")
        Me.lblDeviceInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDeviceInfo.Name = "lblDeviceInfo"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.cmdClose, "cmdClose")
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'frmSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.pnlTreeView)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpInit)
        Me.Controls.Add(Me.lblDeviceInfo)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSettings"
        Me.pnlTreeView.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpInit.ResumeLayout(False)
        Me.grpInit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbComPort As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTreeView As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkAutoAdjust As System.Windows.Forms.CheckBox
    Friend WithEvents chkSameGSM As System.Windows.Forms.RadioButton
    Friend WithEvents lblComPort As System.Windows.Forms.Label
    Friend WithEvents cmbGSMport As System.Windows.Forms.ComboBox
    Friend WithEvents chkAudibleWarning As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMaxDataSize As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxDataSize As System.Windows.Forms.Label
    Friend WithEvents cmbLanguages As System.Windows.Forms.ComboBox
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents chkWakeUp As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents lblSoundFile As System.Windows.Forms.Label
    Friend WithEvents txtSoundFile As System.Windows.Forms.TextBox
    Friend WithEvents cmbDevice As System.Windows.Forms.ComboBox
    Friend WithEvents chkGSM As System.Windows.Forms.RadioButton
    Friend WithEvents grpInit As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkGSMnone As System.Windows.Forms.RadioButton
    Friend WithEvents lblDeviceInfo As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents tvDeviceList As System.Windows.Forms.TreeView
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

End Class
