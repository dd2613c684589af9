' Prepares the parameters form when it loads. It also provides helpers that position a control
' over a status bar panel and pad labels to a fixed width. On load it sets menu items by
' connection state and device type, and removes one tab for device "209". It clears the tab pages,
' places ProgressBar1 over the third status bar panel through AddControlToStatusBar, and shows a
' localized prompt.
Partial Public Class frmParameters309
    Inherits System.Windows.Forms.Form

    Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem

    '-------------------------------------------------------------------------------------------
    '   Subroutine good replacement for sbrErea.Panels[5].Control.Add(ProgressBar)
    '       it's aligned by the centerr of the Panel
    '-------------------------------------------------------------------------------------------
    Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, _
                    ByVal childCtl As Control)

        ' The child joins the status bar's own control collection, so its Location below is
        ' relative to the status bar.
        sbar.Controls.Add(childCtl)
        Dim px, pindex As Integer
        px = 0
        pindex = 0

        If panelIndex > 0 Then
            ' Sums the widths of all panels before the target and adds one pixel per preceding
            ' panel. For example, with panelIndex 2 and widths 100 and 150, x is 250 + 2 = 252 and
            ' the width is panel 2's width minus 2.
            For i As Integer = 0 To panelIndex - 1
                px = px + sbar.Panels(i).Width()
                pindex = pindex + 1
            Next
        End If


        childCtl.Location = New Point(px + pindex, 2)
        ' The height is reduced by 2 to match the y offset of 2.
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width() - pindex, sbar.Height() - 2)
    End Sub


    ''' <summary>
    ''' Appends strLength dots and then keeps the first strLength characters, so a short label is
    ''' dot-padded and a long one is cut. For example, "Volt" with 8 gives "Volt....".
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        Dim strTemp As String
        For i As Integer = 1 To strLength
            paramaterLabel = paramaterLabel & "."
        Next
        strTemp = paramaterLabel.Substring(0, strLength)
        Return strTemp
    End Function
    ''' <summary>
    ''' Same as the dot version, but it pads with the given fillWith character.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        Dim strTemp As String
        For i As Integer = 1 To strLength
            paramaterLabel = paramaterLabel & fillWith
        Next
        strTemp = paramaterLabel.Substring(0, strLength)
        Return strTemp
    End Function
    Private Sub frmParameters309_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mItemEventLog.Visible = True
        If isDeviceConnected Then
            mItemEventLog.Enabled = True
        End If
        ' Builds the event log table whether or not a device is connected.
        createEventLogDataTable()


        ' For device "209", the tab at index 3 is dropped from the tab control.
        If OSChooseDevice = "209" Then
            Me.TabControl1.Controls.RemoveAt(3)
        End If

        Me.Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")
        MenuItem10.Enabled = False
        MenuItem9.Enabled = False
        miSavingToDevice.Enabled = False
        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If

        With TabControl1
            .Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        End With

        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else

            MenuItem2.Enabled = False
        End If
        ' Panel index 2 is the third panel, so the progress bar sits over it.
        AddControlToStatusBar(sbr, 2, ProgressBar1)


        sbpStatus.Text = LangBufferHash("strParametreClick")


        '==================================================================
        '   06-11-2014
        '       Clear all controls in tabControl
        '==================================================================
        Me.TabControl1.TabPages(0).Controls.Clear()
        Me.TabControl1.TabPages(1).Controls.Clear()
        Me.TabControl1.TabPages(2).Controls.Clear()
        Me.TabControl1.TabPages(3).Controls.Clear()
        Me.TabControl1.TabPages(4).Controls.Clear()
        Me.TabControl1.TabPages(5).Controls.Clear()

        ProgressBar1.Value = 0

        ' Both 307 variants hide these two menu items.
        If (OSChooseDevice = "307-MPU" Or OSChooseDevice = "307-CAN") Then
            MenuItem12.Visible = False
            MenuItem15.Visible = False
        End If 'If (OSChooseDevice = "307-MPU" Or OSChooseDevice = "307-CAN")


    End Sub 'Private Sub frmParameters309_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

End Class 'Public Class frmParameters309
