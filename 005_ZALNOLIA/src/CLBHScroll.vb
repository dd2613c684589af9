''' <summary>
''' Keeps the widest item width measured so far, so the horizontal extent only grows. Init must run
''' before AddItem.
''' </summary>
Class CLBHScroll
    Private Const LB_SETHORIZONTALEXTENT As Short = 404
    Private Const WM_VSCROLL As Short = 277
    Private Const SB_BOTTOM As Short = 7
    Private Const SM_CXVSCROLL As Short = 2
    Private Const DT_SINGLELINE As Short = 32
    Private Const DT_CALCRECT As Short = 1024
    Private Const GWL_STYLE As Short = (-16)
    Private Const WS_VSCROLL As Integer = &H200000 'used to check for the vertical scroll bar
    Private mvarListBox As System.Windows.Forms.ListBox
    Private m_lMaxItemWidth As Integer
    Private m_hItemFont As Integer
    Private m_ListBoxHwnd As Integer
    ''' <summary>
    ''' Field order must stay Left, Top, Right, Bottom to match the Win32 RECT that DrawText fills
    ''' by reference.
    ''' </summary>
    Private Structure RECT
        Dim Left_Renamed As Integer
        Dim Top As Integer
        Dim Right_Renamed As Integer
        Dim Bottom As Integer
    End Structure

    Private Declare Function SendMessageByLong Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer
    Private Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Integer, ByVal hdc As Integer) As Integer
    Private Declare Function DrawText Lib "user32" Alias "DrawTextA" (ByVal hdc As Integer, ByVal lpStr As String, ByVal nCount As Integer, ByRef lpRect As RECT, ByVal wFormat As Integer) As Integer
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As Integer, ByVal hObject As Integer) As Integer
    Private Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' The window and font handles are read only here. A later font change is not reflected, and if
    ''' the control recreates its handle, call Init again.
    ''' </summary>
    Public Sub Init(ByRef pListBox As System.Windows.Forms.ListBox)
        'we assign the passed listbox to our private declared listbox
        mvarListBox = pListBox
        'set the width to zero
        m_lMaxItemWidth = 0
        'set our handle for loading the API
        m_ListBoxHwnd = mvarListBox.Handle.ToInt32
        'set our font handle for the API
        Dim lFont As System.Drawing.Font = pListBox.Font
        If m_hItemFont <> 0 Then DeleteObject(m_hItemFont)
        m_hItemFont = CType(lFont.ToHfont, Integer)
    End Sub
    ''' <summary>
    ''' Every call scrolls to the last item, even when the extent does not change.
    ''' </summary>
    Public Sub AddItem(ByRef psItemText As String)
        'get the length of the new item, compare it to the max(if it is max store its length in memory)
        Dim bHasVerticalScrollBar As Boolean
        Dim iTextWidth, hdc, hOldfont As Integer
        Dim lRect As RECT
        Try

            'add item to the listbox
            mvarListBox.Items.Add(psItemText)
            ' The width is measured with the list box font (the user32/gdi32 device-context calls do not
            ' exist off Windows). For example, 150 pixels gives an extent of 154, or 150 plus the scroll
            ' bar width.
            iTextWidth = TextRenderer.MeasureText(psItemText, mvarListBox.Font).Width

            If iTextWidth > m_lMaxItemWidth Then
                m_lMaxItemWidth = iTextWidth 'store the new long width
                ' Padding by the scroll bar width keeps the end of the longest item from hiding
                ' behind the vertical bar.
                bHasVerticalScrollBar = mvarListBox.Items.Count * mvarListBox.ItemHeight > mvarListBox.ClientSize.Height
                mvarListBox.HorizontalExtent = iTextWidth + IIf(bHasVerticalScrollBar, SystemInformation.VerticalScrollBarWidth, 4)
            End If
            'move to the end of our listbox
            mvarListBox.TopIndex = mvarListBox.Items.Count - 1


        Catch ex As Exception
            ' The item stays in the list even when measuring or scrolling fails.
            MsgBox("While Adding Item to list :" & ex.ToString)
        End Try
    End Sub
End Class
