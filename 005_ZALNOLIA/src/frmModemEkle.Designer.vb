<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModemEkle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModemEkle))
        Me.txtSiteID = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnTamam = New System.Windows.Forms.Button
        Me.chkGSM3 = New System.Windows.Forms.CheckBox
        Me.btnIptal = New System.Windows.Forms.Button
        Me.chkGSM2 = New System.Windows.Forms.CheckBox
        Me.chkGSM1 = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.chkPeryodik = New System.Windows.Forms.CheckBox
        Me.txtSehir = New System.Windows.Forms.TextBox
        Me.txtAciklama = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtGSM3 = New TextBoxValidate.TextBoxValidator
        Me.txtGSM2 = New TextBoxValidate.TextBoxValidator
        Me.txtGSM1 = New TextBoxValidate.TextBoxValidator
        Me.txtTel = New TextBoxValidate.TextBoxValidator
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
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSiteID
        '
        resources.ApplyResources(Me.txtSiteID, "txtSiteID")
        Me.txtSiteID.Name = "txtSiteID"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'btnTamam
        '
        resources.ApplyResources(Me.btnTamam, "btnTamam")
        Me.btnTamam.Name = "btnTamam"
        '
        'chkGSM3
        '
        resources.ApplyResources(Me.chkGSM3, "chkGSM3")
        Me.chkGSM3.Name = "chkGSM3"
        Me.chkGSM3.UseVisualStyleBackColor = True
        '
        'btnIptal
        '
        resources.ApplyResources(Me.btnIptal, "btnIptal")
        Me.btnIptal.Name = "btnIptal"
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
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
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
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.txtGSM3)
        Me.GroupBox1.Controls.Add(Me.txtGSM2)
        Me.GroupBox1.Controls.Add(Me.txtGSM1)
        Me.GroupBox1.Controls.Add(Me.txtTel)
        Me.GroupBox1.Controls.Add(Me.txtSiteID)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.chkGSM3)
        Me.GroupBox1.Controls.Add(Me.chkGSM2)
        Me.GroupBox1.Controls.Add(Me.chkGSM1)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.chkPeryodik)
        Me.GroupBox1.Controls.Add(Me.txtSehir)
        Me.GroupBox1.Controls.Add(Me.txtAciklama)
        Me.GroupBox1.Controls.Add(Me.txtSantral)
        Me.GroupBox1.Controls.Add(Me.txtKurulus)
        Me.GroupBox1.Controls.Add(Me.txtModel)
        Me.GroupBox1.Controls.Add(Me.txtSeri)
        Me.GroupBox1.Controls.Add(Me.txtAlan)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'txtGSM3
        '
        resources.ApplyResources(Me.txtGSM3, "txtGSM3")
        Me.txtGSM3.ErrorBackColor = System.Drawing.Color.Red
        Me.txtGSM3.ErrorForeColor = System.Drawing.Color.White
        Me.txtGSM3.Name = "txtGSM3"
        Me.txtGSM3.Required = False
        Me.txtGSM3.Validation = "^\+?[0-9]*\,?[0-9]*$"
        '
        'txtGSM2
        '
        resources.ApplyResources(Me.txtGSM2, "txtGSM2")
        Me.txtGSM2.ErrorBackColor = System.Drawing.Color.Red
        Me.txtGSM2.ErrorForeColor = System.Drawing.Color.White
        Me.txtGSM2.Name = "txtGSM2"
        Me.txtGSM2.Required = False
        Me.txtGSM2.Validation = "^\+?[0-9]*\,?[0-9]*$"
        '
        'txtGSM1
        '
        resources.ApplyResources(Me.txtGSM1, "txtGSM1")
        Me.txtGSM1.ErrorBackColor = System.Drawing.Color.Red
        Me.txtGSM1.ErrorForeColor = System.Drawing.Color.White
        Me.txtGSM1.Name = "txtGSM1"
        Me.txtGSM1.Required = False
        Me.txtGSM1.Validation = "^\+?[0-9]*\,?[0-9]*$"
        '
        'txtTel
        '
        resources.ApplyResources(Me.txtTel, "txtTel")
        Me.txtTel.ErrorBackColor = System.Drawing.Color.Red
        Me.txtTel.ErrorForeColor = System.Drawing.Color.White
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Required = False
        Me.txtTel.Validation = "^\+?[0-9]*\,?[0-9]*$"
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
        'frmModemEkle
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnTamam)
        Me.Controls.Add(Me.btnIptal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmModemEkle"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSiteID As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnTamam As System.Windows.Forms.Button
    Friend WithEvents chkGSM3 As System.Windows.Forms.CheckBox
    Friend WithEvents btnIptal As System.Windows.Forms.Button
    Friend WithEvents chkGSM2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkGSM1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkPeryodik As System.Windows.Forms.CheckBox
    Friend WithEvents txtSehir As System.Windows.Forms.TextBox
    Friend WithEvents txtAciklama As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSantral As System.Windows.Forms.TextBox
    Friend WithEvents txtKurulus As System.Windows.Forms.TextBox
    Friend WithEvents txtModel As System.Windows.Forms.TextBox
    Friend WithEvents txtSeri As System.Windows.Forms.TextBox
    Friend WithEvents txtAlan As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtGSM3 As TextBoxValidate.TextBoxValidator
    Friend WithEvents txtGSM2 As TextBoxValidate.TextBoxValidator
    Friend WithEvents txtGSM1 As TextBoxValidate.TextBoxValidator
    Friend WithEvents txtTel As TextBoxValidate.TextBoxValidator
End Class
