<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeviceLanguageManager
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeviceLanguageManager))
        Me.btnDownloadAll = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblProgress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblPercentage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTimeRemaining = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnSaveToFile = New System.Windows.Forms.Button()
        Me.btnSaveToDevice = New System.Windows.Forms.Button()
        Me.grpPartSelect = New System.Windows.Forms.GroupBox()
        Me.rbtnRead4 = New System.Windows.Forms.RadioButton()
        Me.rbtnRead3 = New System.Windows.Forms.RadioButton()
        Me.rbtnRead2 = New System.Windows.Forms.RadioButton()
        Me.rbtnRead1 = New System.Windows.Forms.RadioButton()
        Me.rbtnReadFull = New System.Windows.Forms.RadioButton()
        Me.btnOpenFromFile = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lstDebug = New System.Windows.Forms.ListBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnEmergencyStop = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1.SuspendLayout()
        Me.grpPartSelect.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnDownloadAll
        '
        Me.btnDownloadAll.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDownloadAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnDownloadAll.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDownloadAll.Location = New System.Drawing.Point(30, 80)
        Me.btnDownloadAll.Name = "btnDownloadAll"
        Me.btnDownloadAll.Size = New System.Drawing.Size(101, 45)
        Me.btnDownloadAll.TabIndex = 3
        Me.btnDownloadAll.Text = "Download From Device"
        Me.btnDownloadAll.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDownloadAll.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblProgress, Me.ProgressBar, Me.lblPercentage, Me.lblTimeRemaining})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 277)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(669, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblProgress
        '
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(67, 17)
        Me.lblProgress.Text = "Progress    :"
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(200, 16)
        Me.ProgressBar.Step = 100
        Me.ProgressBar.Visible = False
        '
        'lblPercentage
        '
        Me.lblPercentage.Name = "lblPercentage"
        Me.lblPercentage.Size = New System.Drawing.Size(10, 17)
        Me.lblPercentage.Text = " "
        '
        'lblTimeRemaining
        '
        Me.lblTimeRemaining.Name = "lblTimeRemaining"
        Me.lblTimeRemaining.Size = New System.Drawing.Size(10, 17)
        Me.lblTimeRemaining.Text = " "
        '
        'btnSaveToFile
        '
        Me.btnSaveToFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnSaveToFile.Location = New System.Drawing.Point(244, 80)
        Me.btnSaveToFile.Name = "btnSaveToFile"
        Me.btnSaveToFile.Size = New System.Drawing.Size(101, 45)
        Me.btnSaveToFile.TabIndex = 5
        Me.btnSaveToFile.Text = "Save To File"
        Me.btnSaveToFile.UseVisualStyleBackColor = True
        '
        'btnSaveToDevice
        '
        Me.btnSaveToDevice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnSaveToDevice.Location = New System.Drawing.Point(137, 80)
        Me.btnSaveToDevice.Name = "btnSaveToDevice"
        Me.btnSaveToDevice.Size = New System.Drawing.Size(101, 45)
        Me.btnSaveToDevice.TabIndex = 11
        Me.btnSaveToDevice.Text = "Save To Device"
        Me.btnSaveToDevice.UseVisualStyleBackColor = True
        '
        'grpPartSelect
        '
        Me.grpPartSelect.Controls.Add(Me.rbtnRead4)
        Me.grpPartSelect.Controls.Add(Me.rbtnRead3)
        Me.grpPartSelect.Controls.Add(Me.rbtnRead2)
        Me.grpPartSelect.Controls.Add(Me.rbtnRead1)
        Me.grpPartSelect.Controls.Add(Me.rbtnReadFull)
        Me.grpPartSelect.Location = New System.Drawing.Point(810, 120)
        Me.grpPartSelect.Name = "grpPartSelect"
        Me.grpPartSelect.Size = New System.Drawing.Size(160, 150)
        Me.grpPartSelect.TabIndex = 12
        Me.grpPartSelect.TabStop = False
        Me.grpPartSelect.Text = "Select Language Parts"
        Me.grpPartSelect.Visible = False
        '
        'rbtnRead4
        '
        Me.rbtnRead4.AutoSize = True
        Me.rbtnRead4.Location = New System.Drawing.Point(22, 122)
        Me.rbtnRead4.Name = "rbtnRead4"
        Me.rbtnRead4.Size = New System.Drawing.Size(124, 17)
        Me.rbtnRead4.TabIndex = 15
        Me.rbtnRead4.TabStop = True
        Me.rbtnRead4.Text = "Select 4th Language"
        Me.rbtnRead4.UseVisualStyleBackColor = True
        '
        'rbtnRead3
        '
        Me.rbtnRead3.AutoSize = True
        Me.rbtnRead3.Location = New System.Drawing.Point(22, 99)
        Me.rbtnRead3.Name = "rbtnRead3"
        Me.rbtnRead3.Size = New System.Drawing.Size(124, 17)
        Me.rbtnRead3.TabIndex = 14
        Me.rbtnRead3.TabStop = True
        Me.rbtnRead3.Text = "Select 3rd Language"
        Me.rbtnRead3.UseVisualStyleBackColor = True
        '
        'rbtnRead2
        '
        Me.rbtnRead2.AutoSize = True
        Me.rbtnRead2.Location = New System.Drawing.Point(22, 76)
        Me.rbtnRead2.Name = "rbtnRead2"
        Me.rbtnRead2.Size = New System.Drawing.Size(127, 17)
        Me.rbtnRead2.TabIndex = 13
        Me.rbtnRead2.TabStop = True
        Me.rbtnRead2.Text = "Select 2nd Language"
        Me.rbtnRead2.UseVisualStyleBackColor = True
        '
        'rbtnRead1
        '
        Me.rbtnRead1.AutoSize = True
        Me.rbtnRead1.Location = New System.Drawing.Point(22, 53)
        Me.rbtnRead1.Name = "rbtnRead1"
        Me.rbtnRead1.Size = New System.Drawing.Size(123, 17)
        Me.rbtnRead1.TabIndex = 12
        Me.rbtnRead1.TabStop = True
        Me.rbtnRead1.Text = "Select 1st Language"
        Me.rbtnRead1.UseVisualStyleBackColor = True
        '
        'rbtnReadFull
        '
        Me.rbtnReadFull.AutoSize = True
        Me.rbtnReadFull.Location = New System.Drawing.Point(22, 30)
        Me.rbtnReadFull.Name = "rbtnReadFull"
        Me.rbtnReadFull.Size = New System.Drawing.Size(114, 17)
        Me.rbtnReadFull.TabIndex = 11
        Me.rbtnReadFull.TabStop = True
        Me.rbtnReadFull.Text = "Select Full Memory"
        Me.rbtnReadFull.UseVisualStyleBackColor = True
        '
        'btnOpenFromFile
        '
        Me.btnOpenFromFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnOpenFromFile.Location = New System.Drawing.Point(351, 80)
        Me.btnOpenFromFile.Name = "btnOpenFromFile"
        Me.btnOpenFromFile.Size = New System.Drawing.Size(101, 45)
        Me.btnOpenFromFile.TabIndex = 13
        Me.btnOpenFromFile.Text = "Open LNG File"
        Me.btnOpenFromFile.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lstDebug
        '
        Me.lstDebug.BackColor = System.Drawing.SystemColors.InfoText
        Me.lstDebug.ForeColor = System.Drawing.Color.Lime
        Me.lstDebug.FormattingEnabled = True
        Me.lstDebug.Location = New System.Drawing.Point(30, 136)
        Me.lstDebug.Name = "lstDebug"
        Me.lstDebug.Size = New System.Drawing.Size(628, 121)
        Me.lstDebug.TabIndex = 14
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(810, 93)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(149, 20)
        Me.TextBox1.TabIndex = 15
        Me.TextBox1.Visible = False
        '
        'btnEmergencyStop
        '
        Me.btnEmergencyStop.BackColor = System.Drawing.Color.Red
        Me.btnEmergencyStop.Enabled = False
        Me.btnEmergencyStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnEmergencyStop.Location = New System.Drawing.Point(557, 80)
        Me.btnEmergencyStop.Name = "btnEmergencyStop"
        Me.btnEmergencyStop.Size = New System.Drawing.Size(101, 45)
        Me.btnEmergencyStop.TabIndex = 16
        Me.btnEmergencyStop.Text = "Cancel Operation"
        Me.btnEmergencyStop.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(154, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(70, 62)
        Me.PictureBox1.TabIndex = 17
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Location = New System.Drawing.Point(43, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(75, 62)
        Me.PictureBox2.TabIndex = 18
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.Location = New System.Drawing.Point(368, 12)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(62, 62)
        Me.PictureBox3.TabIndex = 19
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackgroundImage = CType(resources.GetObject("PictureBox4.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox4.Location = New System.Drawing.Point(264, 12)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(61, 62)
        Me.PictureBox4.TabIndex = 20
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImage = CType(resources.GetObject("PictureBox5.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox5.Location = New System.Drawing.Point(575, 12)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(66, 62)
        Me.PictureBox5.TabIndex = 21
        Me.PictureBox5.TabStop = False
        '
        'frmDeviceLanguageManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 299)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnEmergencyStop)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lstDebug)
        Me.Controls.Add(Me.btnOpenFromFile)
        Me.Controls.Add(Me.grpPartSelect)
        Me.Controls.Add(Me.btnSaveToDevice)
        Me.Controls.Add(Me.btnDownloadAll)
        Me.Controls.Add(Me.btnSaveToFile)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDeviceLanguageManager"
        Me.Text = "Device language Editor"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.grpPartSelect.ResumeLayout(False)
        Me.grpPartSelect.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDownloadAll As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblProgress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnSaveToFile As System.Windows.Forms.Button
    Friend WithEvents btnSaveToDevice As System.Windows.Forms.Button
    Friend WithEvents grpPartSelect As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnRead4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnRead3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnRead2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnRead1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnReadFull As System.Windows.Forms.RadioButton
    Friend WithEvents btnOpenFromFile As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lstDebug As System.Windows.Forms.ListBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lblPercentage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnEmergencyStop As System.Windows.Forms.Button
    Friend WithEvents lblTimeRemaining As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
End Class
