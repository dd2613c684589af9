<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGaugeSelect
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkmainsFrequency As System.Windows.Forms.CheckBox
    Friend WithEvents chkOT As System.Windows.Forms.CheckBox
    Friend WithEvents chkCanOpyTemp As System.Windows.Forms.CheckBox
    Friend WithEvents chkEartCurrent As System.Windows.Forms.CheckBox
    Friend WithEvents chkRPM As System.Windows.Forms.CheckBox
    Friend WithEvents chkappPower1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkappPower2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkappPower3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkGCPW As System.Windows.Forms.CheckBox
    Friend WithEvents chkreacPower3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkreacPower2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkreacPower1 As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGaugeSelect))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkmainsFrequency = New System.Windows.Forms.CheckBox()
        Me.chkNWVPRS = New System.Windows.Forms.CheckBox()
        Me.chkNWVPST = New System.Windows.Forms.CheckBox()
        Me.chkNWVPTR = New System.Windows.Forms.CheckBox()
        Me.chkNWVPR = New System.Windows.Forms.CheckBox()
        Me.chkNWVPS = New System.Windows.Forms.CheckBox()
        Me.chkNWVPT = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkGCPW = New System.Windows.Forms.CheckBox()
        Me.chkreacPower3 = New System.Windows.Forms.CheckBox()
        Me.chkreacPower2 = New System.Windows.Forms.CheckBox()
        Me.chkreacPower1 = New System.Windows.Forms.CheckBox()
        Me.chkappPower3 = New System.Windows.Forms.CheckBox()
        Me.chkGVPUV = New System.Windows.Forms.CheckBox()
        Me.chkGCPU = New System.Windows.Forms.CheckBox()
        Me.chkGCPV = New System.Windows.Forms.CheckBox()
        Me.chkappPower2 = New System.Windows.Forms.CheckBox()
        Me.chkGVPVW = New System.Windows.Forms.CheckBox()
        Me.chkappPower1 = New System.Windows.Forms.CheckBox()
        Me.chkGVPWU = New System.Windows.Forms.CheckBox()
        Me.chkGF = New System.Windows.Forms.CheckBox()
        Me.chkGKW = New System.Windows.Forms.CheckBox()
        Me.chkGTCP = New System.Windows.Forms.CheckBox()
        Me.chkGVPU = New System.Windows.Forms.CheckBox()
        Me.chkGVPV = New System.Windows.Forms.CheckBox()
        Me.chkGVPW = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkRPM = New System.Windows.Forms.CheckBox()
        Me.chkEartCurrent = New System.Windows.Forms.CheckBox()
        Me.chkCanOpyTemp = New System.Windows.Forms.CheckBox()
        Me.chkOT = New System.Windows.Forms.CheckBox()
        Me.chkFL = New System.Windows.Forms.CheckBox()
        Me.chkOP = New System.Windows.Forms.CheckBox()
        Me.chkAV = New System.Windows.Forms.CheckBox()
        Me.chkWT = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.cmdDefault = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.chkmainsFrequency)
        Me.GroupBox1.Controls.Add(Me.chkNWVPRS)
        Me.GroupBox1.Controls.Add(Me.chkNWVPST)
        Me.GroupBox1.Controls.Add(Me.chkNWVPTR)
        Me.GroupBox1.Controls.Add(Me.chkNWVPR)
        Me.GroupBox1.Controls.Add(Me.chkNWVPS)
        Me.GroupBox1.Controls.Add(Me.chkNWVPT)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkmainsFrequency
        '
        resources.ApplyResources(Me.chkmainsFrequency, "chkmainsFrequency")
        Me.chkmainsFrequency.Name = "chkmainsFrequency"
        '
        'chkNWVPRS
        '
        resources.ApplyResources(Me.chkNWVPRS, "chkNWVPRS")
        Me.chkNWVPRS.Name = "chkNWVPRS"
        '
        'chkNWVPST
        '
        resources.ApplyResources(Me.chkNWVPST, "chkNWVPST")
        Me.chkNWVPST.Name = "chkNWVPST"
        '
        'chkNWVPTR
        '
        resources.ApplyResources(Me.chkNWVPTR, "chkNWVPTR")
        Me.chkNWVPTR.Name = "chkNWVPTR"
        '
        'chkNWVPR
        '
        resources.ApplyResources(Me.chkNWVPR, "chkNWVPR")
        Me.chkNWVPR.Name = "chkNWVPR"
        '
        'chkNWVPS
        '
        resources.ApplyResources(Me.chkNWVPS, "chkNWVPS")
        Me.chkNWVPS.Name = "chkNWVPS"
        '
        'chkNWVPT
        '
        resources.ApplyResources(Me.chkNWVPT, "chkNWVPT")
        Me.chkNWVPT.Name = "chkNWVPT"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.chkGCPW)
        Me.GroupBox2.Controls.Add(Me.chkreacPower3)
        Me.GroupBox2.Controls.Add(Me.chkreacPower2)
        Me.GroupBox2.Controls.Add(Me.chkreacPower1)
        Me.GroupBox2.Controls.Add(Me.chkappPower3)
        Me.GroupBox2.Controls.Add(Me.chkGVPUV)
        Me.GroupBox2.Controls.Add(Me.chkGCPU)
        Me.GroupBox2.Controls.Add(Me.chkGCPV)
        Me.GroupBox2.Controls.Add(Me.chkappPower2)
        Me.GroupBox2.Controls.Add(Me.chkGVPVW)
        Me.GroupBox2.Controls.Add(Me.chkappPower1)
        Me.GroupBox2.Controls.Add(Me.chkGVPWU)
        Me.GroupBox2.Controls.Add(Me.chkGF)
        Me.GroupBox2.Controls.Add(Me.chkGKW)
        Me.GroupBox2.Controls.Add(Me.chkGTCP)
        Me.GroupBox2.Controls.Add(Me.chkGVPU)
        Me.GroupBox2.Controls.Add(Me.chkGVPV)
        Me.GroupBox2.Controls.Add(Me.chkGVPW)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'chkGCPW
        '
        resources.ApplyResources(Me.chkGCPW, "chkGCPW")
        Me.chkGCPW.Name = "chkGCPW"
        '
        'chkreacPower3
        '
        resources.ApplyResources(Me.chkreacPower3, "chkreacPower3")
        Me.chkreacPower3.Name = "chkreacPower3"
        '
        'chkreacPower2
        '
        resources.ApplyResources(Me.chkreacPower2, "chkreacPower2")
        Me.chkreacPower2.Name = "chkreacPower2"
        '
        'chkreacPower1
        '
        resources.ApplyResources(Me.chkreacPower1, "chkreacPower1")
        Me.chkreacPower1.Name = "chkreacPower1"
        '
        'chkappPower3
        '
        resources.ApplyResources(Me.chkappPower3, "chkappPower3")
        Me.chkappPower3.Name = "chkappPower3"
        '
        'chkGVPUV
        '
        resources.ApplyResources(Me.chkGVPUV, "chkGVPUV")
        Me.chkGVPUV.Name = "chkGVPUV"
        '
        'chkGCPU
        '
        resources.ApplyResources(Me.chkGCPU, "chkGCPU")
        Me.chkGCPU.Name = "chkGCPU"
        '
        'chkGCPV
        '
        resources.ApplyResources(Me.chkGCPV, "chkGCPV")
        Me.chkGCPV.Name = "chkGCPV"
        '
        'chkappPower2
        '
        resources.ApplyResources(Me.chkappPower2, "chkappPower2")
        Me.chkappPower2.Name = "chkappPower2"
        '
        'chkGVPVW
        '
        resources.ApplyResources(Me.chkGVPVW, "chkGVPVW")
        Me.chkGVPVW.Name = "chkGVPVW"
        '
        'chkappPower1
        '
        resources.ApplyResources(Me.chkappPower1, "chkappPower1")
        Me.chkappPower1.Name = "chkappPower1"
        '
        'chkGVPWU
        '
        resources.ApplyResources(Me.chkGVPWU, "chkGVPWU")
        Me.chkGVPWU.Name = "chkGVPWU"
        '
        'chkGF
        '
        resources.ApplyResources(Me.chkGF, "chkGF")
        Me.chkGF.Name = "chkGF"
        '
        'chkGKW
        '
        resources.ApplyResources(Me.chkGKW, "chkGKW")
        Me.chkGKW.Name = "chkGKW"
        '
        'chkGTCP
        '
        resources.ApplyResources(Me.chkGTCP, "chkGTCP")
        Me.chkGTCP.Name = "chkGTCP"
        '
        'chkGVPU
        '
        resources.ApplyResources(Me.chkGVPU, "chkGVPU")
        Me.chkGVPU.Name = "chkGVPU"
        '
        'chkGVPV
        '
        resources.ApplyResources(Me.chkGVPV, "chkGVPV")
        Me.chkGVPV.Name = "chkGVPV"
        '
        'chkGVPW
        '
        resources.ApplyResources(Me.chkGVPW, "chkGVPW")
        Me.chkGVPW.Name = "chkGVPW"
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.chkRPM)
        Me.GroupBox3.Controls.Add(Me.chkEartCurrent)
        Me.GroupBox3.Controls.Add(Me.chkCanOpyTemp)
        Me.GroupBox3.Controls.Add(Me.chkOT)
        Me.GroupBox3.Controls.Add(Me.chkFL)
        Me.GroupBox3.Controls.Add(Me.chkOP)
        Me.GroupBox3.Controls.Add(Me.chkAV)
        Me.GroupBox3.Controls.Add(Me.chkWT)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'chkRPM
        '
        resources.ApplyResources(Me.chkRPM, "chkRPM")
        Me.chkRPM.Name = "chkRPM"
        '
        'chkEartCurrent
        '
        resources.ApplyResources(Me.chkEartCurrent, "chkEartCurrent")
        Me.chkEartCurrent.Name = "chkEartCurrent"
        '
        'chkCanOpyTemp
        '
        resources.ApplyResources(Me.chkCanOpyTemp, "chkCanOpyTemp")
        Me.chkCanOpyTemp.Name = "chkCanOpyTemp"
        '
        'chkOT
        '
        resources.ApplyResources(Me.chkOT, "chkOT")
        Me.chkOT.Name = "chkOT"
        '
        'chkFL
        '
        resources.ApplyResources(Me.chkFL, "chkFL")
        Me.chkFL.Name = "chkFL"
        '
        'chkOP
        '
        resources.ApplyResources(Me.chkOP, "chkOP")
        Me.chkOP.Name = "chkOP"
        '
        'chkAV
        '
        resources.ApplyResources(Me.chkAV, "chkAV")
        Me.chkAV.Name = "chkAV"
        '
        'chkWT
        '
        resources.ApplyResources(Me.chkWT, "chkWT")
        Me.chkWT.Name = "chkWT"
        '
        'cmdOK
        '
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdClear
        '
        resources.ApplyResources(Me.cmdClear, "cmdClear")
        Me.cmdClear.BackColor = System.Drawing.Color.White
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.UseVisualStyleBackColor = False
        '
        'cmdSelectAll
        '
        resources.ApplyResources(Me.cmdSelectAll, "cmdSelectAll")
        Me.cmdSelectAll.BackColor = System.Drawing.Color.White
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.UseVisualStyleBackColor = False
        '
        'cmdDefault
        '
        resources.ApplyResources(Me.cmdDefault, "cmdDefault")
        Me.cmdDefault.BackColor = System.Drawing.Color.White
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.UseVisualStyleBackColor = False
        '
        'frmGaugeSelect
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.cmdDefault)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmGaugeSelect"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkNWVPR As System.Windows.Forms.CheckBox
    Friend WithEvents chkNWVPS As System.Windows.Forms.CheckBox
    Friend WithEvents chkNWVPT As System.Windows.Forms.CheckBox
    Friend WithEvents chkNWVPRS As System.Windows.Forms.CheckBox
    Friend WithEvents chkNWVPST As System.Windows.Forms.CheckBox
    Friend WithEvents chkNWVPTR As System.Windows.Forms.CheckBox
    Friend WithEvents chkGVPU As System.Windows.Forms.CheckBox
    Friend WithEvents chkGVPV As System.Windows.Forms.CheckBox
    Friend WithEvents chkGVPW As System.Windows.Forms.CheckBox
    Friend WithEvents chkGVPUV As System.Windows.Forms.CheckBox
    Friend WithEvents chkGVPVW As System.Windows.Forms.CheckBox
    Friend WithEvents chkGVPWU As System.Windows.Forms.CheckBox
    Friend WithEvents chkGCPU As System.Windows.Forms.CheckBox
    Friend WithEvents chkGCPV As System.Windows.Forms.CheckBox
    Friend WithEvents chkGF As System.Windows.Forms.CheckBox
    Friend WithEvents chkGTCP As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAV As System.Windows.Forms.CheckBox
    Friend WithEvents chkWT As System.Windows.Forms.CheckBox
    Friend WithEvents chkOP As System.Windows.Forms.CheckBox
    Friend WithEvents chkFL As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents cmdDefault As System.Windows.Forms.Button
    Friend WithEvents chkGKW As CheckBox
End Class
