<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportSelect))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkAV = New System.Windows.Forms.RadioButton
        Me.chkWT = New System.Windows.Forms.RadioButton
        Me.chkOP = New System.Windows.Forms.RadioButton
        Me.chkFL = New System.Windows.Forms.RadioButton
        Me.chkGCPU = New System.Windows.Forms.RadioButton
        Me.chkGCPV = New System.Windows.Forms.RadioButton
        Me.chkGCPW = New System.Windows.Forms.RadioButton
        Me.chkGVPUV = New System.Windows.Forms.RadioButton
        Me.chkGVPVW = New System.Windows.Forms.RadioButton
        Me.chkGVPWU = New System.Windows.Forms.RadioButton
        Me.chkGF = New System.Windows.Forms.RadioButton
        Me.chkGKW = New System.Windows.Forms.RadioButton
        Me.chkGVPU = New System.Windows.Forms.RadioButton
        Me.chkGVPV = New System.Windows.Forms.RadioButton
        Me.chkGVPW = New System.Windows.Forms.RadioButton
        Me.chkNWVPRS = New System.Windows.Forms.RadioButton
        Me.chkNWVPST = New System.Windows.Forms.RadioButton
        Me.chkNWVPTR = New System.Windows.Forms.RadioButton
        Me.chkNWVPR = New System.Windows.Forms.RadioButton
        Me.chkNWVPS = New System.Windows.Forms.RadioButton
        Me.chkNWVPT = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.Name = "cmdOK"
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.chkAV)
        Me.GroupBox1.Controls.Add(Me.chkWT)
        Me.GroupBox1.Controls.Add(Me.chkOP)
        Me.GroupBox1.Controls.Add(Me.chkFL)
        Me.GroupBox1.Controls.Add(Me.chkGCPU)
        Me.GroupBox1.Controls.Add(Me.chkGCPV)
        Me.GroupBox1.Controls.Add(Me.chkGCPW)
        Me.GroupBox1.Controls.Add(Me.chkGVPUV)
        Me.GroupBox1.Controls.Add(Me.chkGVPVW)
        Me.GroupBox1.Controls.Add(Me.chkGVPWU)
        Me.GroupBox1.Controls.Add(Me.chkGF)
        Me.GroupBox1.Controls.Add(Me.chkGKW)
        Me.GroupBox1.Controls.Add(Me.chkGVPU)
        Me.GroupBox1.Controls.Add(Me.chkGVPV)
        Me.GroupBox1.Controls.Add(Me.chkGVPW)
        Me.GroupBox1.Controls.Add(Me.chkNWVPRS)
        Me.GroupBox1.Controls.Add(Me.chkNWVPST)
        Me.GroupBox1.Controls.Add(Me.chkNWVPTR)
        Me.GroupBox1.Controls.Add(Me.chkNWVPR)
        Me.GroupBox1.Controls.Add(Me.chkNWVPS)
        Me.GroupBox1.Controls.Add(Me.chkNWVPT)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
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
        'chkOP
        '
        resources.ApplyResources(Me.chkOP, "chkOP")
        Me.chkOP.Name = "chkOP"
        '
        'chkFL
        '
        resources.ApplyResources(Me.chkFL, "chkFL")
        Me.chkFL.Name = "chkFL"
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
        'chkGCPW
        '
        resources.ApplyResources(Me.chkGCPW, "chkGCPW")
        Me.chkGCPW.Name = "chkGCPW"
        '
        'chkGVPUV
        '
        resources.ApplyResources(Me.chkGVPUV, "chkGVPUV")
        Me.chkGVPUV.Name = "chkGVPUV"
        '
        'chkGVPVW
        '
        resources.ApplyResources(Me.chkGVPVW, "chkGVPVW")
        Me.chkGVPVW.Name = "chkGVPVW"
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
        'frmReportSelect
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmReportSelect"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkWT As System.Windows.Forms.RadioButton
    Friend WithEvents chkOP As System.Windows.Forms.RadioButton
    Friend WithEvents chkFL As System.Windows.Forms.RadioButton
    Friend WithEvents chkAV As System.Windows.Forms.RadioButton
    Friend WithEvents chkGCPU As System.Windows.Forms.RadioButton
    Friend WithEvents chkGCPV As System.Windows.Forms.RadioButton
    Friend WithEvents chkGCPW As System.Windows.Forms.RadioButton
    Friend WithEvents chkGVPUV As System.Windows.Forms.RadioButton
    Friend WithEvents chkGVPVW As System.Windows.Forms.RadioButton
    Friend WithEvents chkGVPWU As System.Windows.Forms.RadioButton
    Friend WithEvents chkGF As System.Windows.Forms.RadioButton
    Friend WithEvents chkGKW As System.Windows.Forms.RadioButton
    Friend WithEvents chkGVPU As System.Windows.Forms.RadioButton
    Friend WithEvents chkGVPV As System.Windows.Forms.RadioButton
    Friend WithEvents chkGVPW As System.Windows.Forms.RadioButton
    Friend WithEvents chkNWVPRS As System.Windows.Forms.RadioButton
    Friend WithEvents chkNWVPST As System.Windows.Forms.RadioButton
    Friend WithEvents chkNWVPTR As System.Windows.Forms.RadioButton
    Friend WithEvents chkNWVPR As System.Windows.Forms.RadioButton
    Friend WithEvents chkNWVPS As System.Windows.Forms.RadioButton
    Friend WithEvents chkNWVPT As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
