' Declares the main window's designer controls and working fields, and its constructor prepares
' the process before the designer builds any control. The constructor records the first instance
' for GetMe and puts a modified Turkish culture on the calling thread. It then ends the program if
' another process with the same executable name is running, unless saveOptions is set. Next it
' reads the language setting, forces an English UI culture and writes "en" back to settings.ini.
' Only after all this does it call InitializeComponent. The byte buffers and counters at the end
' are shared state for the rest of the class.
Imports System.Globalization
Imports System.Threading
Imports System.Diagnostics
Imports System.IO
Imports System.Text
Imports System.Xml.XPath
Imports ADODB

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls stay Nothing until InitializeComponent runs, which is the last step of New,
    ''' so no constructor code before that call may touch them.
    ''' </summary>
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGSM3 As TextBoxValidate.TextBoxValidator
    Friend WithEvents txtGSM2 As TextBoxValidate.TextBoxValidator
    Friend WithEvents txtGSM1 As TextBoxValidate.TextBoxValidator
    Friend WithEvents txtTel As TextBoxValidate.TextBoxValidator
    Friend WithEvents chkGSM3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkGSM2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkGSM1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtSiteID As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtDurum As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkPeryodik As System.Windows.Forms.CheckBox
    Friend WithEvents txtSehir As System.Windows.Forms.TextBox
    Friend WithEvents txtAciklama As System.Windows.Forms.TextBox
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
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnIptal As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents chkGPRS As System.Windows.Forms.CheckBox
    Friend WithEvents btnDailyCall As System.Windows.Forms.Button
    Friend WithEvents cmbDakika As System.Windows.Forms.ComboBox
    Friend WithEvents btnDailyStop As System.Windows.Forms.Button
    Friend WithEvents cmbSaat As System.Windows.Forms.ComboBox
    Friend WithEvents btnKaydet As System.Windows.Forms.Button
    Friend WithEvents chkMainPeryodik As System.Windows.Forms.CheckBox
    Friend WithEvents btnKapat As System.Windows.Forms.Button
    Friend WithEvents btnCall As System.Windows.Forms.Button
    Friend WithEvents txtMainTel As System.Windows.Forms.TextBox
    Friend WithEvents txtMainAlan As System.Windows.Forms.TextBox
    Friend WithEvents txtMerkez As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnIncoming As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents btnDisconnect As System.Windows.Forms.Button
    Friend WithEvents btnModem As System.Windows.Forms.RadioButton
    Friend WithEvents btnLocal As System.Windows.Forms.RadioButton
    Friend WithEvents DetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' This container holds the designer-created components, and Dispose releases it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgOpenCheck As System.Windows.Forms.OpenFileDialog
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents sbpProgressBar As System.Windows.Forms.StatusBarPanel

    Public timeOutStr As String = ""
    Private telModem, alanModem, sehirModem, status As String
    Private peryodikCount, peryodikCountMax, secilen As Integer

    ''' <summary>
    ''' This field is shared by every frmMain, and only the first constructed form is stored here;
    ''' later instances never overwrite it.
    ''' </summary>
    Friend Shared myInstance As frmMain

    ''' <summary>
    ''' Returns Nothing until a frmMain has been constructed.
    ''' </summary>
    Public Shared Function GetMe() As frmMain

        Return myInstance

    End Function

    Public Sub New()

        If IsNothing(myInstance) Then
            myInstance = Me
        End If
        Dim tr As New CultureInfo("tr-TR", False) ' Get settings From Control panel Of Turkish (Euro) ' Dummy Case whether it has problem
        ' The culture is edited through a clone, so tr itself keeps its original settings.
        Dim tr2 As CultureInfo = DirectCast(tr.Clone(), CultureInfo)

        tr2.DateTimeFormat.AMDesignator = "AM" 'Zaman Formatini degistiriyoruz
        tr2.DateTimeFormat.PMDesignator = "PM"
        tr2.NumberFormat.NumberDecimalSeparator = "." 'Sayi formatini degistiriyoruz
        tr2.NumberFormat.NumberDecimalSeparator = ","
        ' The "/" in this pattern is not written literally; it is replaced by the culture's own
        ' date separator.
        tr2.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy" 'tarih formatini degistiriyoruz
        ' "HH" is a 24-hour clock, so 13:05 is shown as 13:05:00.
        tr2.DateTimeFormat.ShortTimePattern = "HH:mm:ss" 'Zaman Formatini degistiriyoruz
        ' CurrentCulture is per thread, so only the thread running this constructor gets these
        ' formats.
        Thread.CurrentThread.CurrentCulture = tr2

        ' Takes the module name without its extension because GetProcessesByName expects a bare
        ' name. For example, "app.exe" becomes "app".
        Dim executableName As String = Process.GetCurrentProcess.MainModule.ModuleName
        Dim processName As String = Path.GetFileNameWithoutExtension(executableName)

        ' The count includes this process, so a length above 1 means another copy is running. And
        ' evaluates both operands, and End stops execution at once, so the rest of the constructor
        ' never runs.
        If (Process.GetProcessesByName(processName).Length > 1) And Not saveOptions Then ' Programi iki defa calistirmasini engelliyoruz...
            Application.Exit()
            End

            'process is currently being run by at least two people
        End If

        ' The settings file is read from the program's startup folder, not from the current
        ' directory.
        Dim cfg As IniFile = New IniFile(Application.StartupPath + "\settings.ini")
        ' The stored value is kept in language for this run, but the next two lines override it.
        ' The UI culture becomes English and the file is rewritten to "en" on every start.
        language = cfg.GetString("Settings", "language", "")
        ' This is set before InitializeComponent, so whatever that call builds already sees the
        ' English UI culture.
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en")
        cfg.WriteString("Settings", "language", "en")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, so the managed components are
        ' released only then and not from finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' VB array bounds are upper indexes, so inbuf and outbuf hold 8192 bytes each. tempLngBuff
    ''' holds 33, mesbuf 401, obuf 201, and globalBuf a single 1-by-1 element.
    ''' </summary>
    Dim inbuf(8191) As Byte
    Dim outbuf(8191) As Byte
    Friend tempLngBuff(32) As Byte
    Dim mesbuf(400) As Byte
    Dim obuf(200) As Byte
    Dim globalBuf(0, 0) As Byte
    ''' <summary>
    ''' Field initializers run at the start of New, before the constructor body. This form object is
    ''' therefore created even for a copy that the single-instance check then ends.
    ''' </summary>
    Dim tmpFrmDeviceLangManager As New frmDeviceLanguageManager
    Dim receivedTextString As String = ""
    ''' <summary>
    ''' Starts unlocked each time a frmMain is created.
    ''' </summary>
    Friend serialLocked As Boolean = False

    ''' <summary>
    ''' The player is created without a sound source.
    ''' </summary>
    Dim objPlayer As New System.Media.SoundPlayer
    Dim stepstate As Integer = 0 ' For dCall
    Dim ilerlePointer As Integer = 0
    Dim ringsayac As Integer = 0
End Class
