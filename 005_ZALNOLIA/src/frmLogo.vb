''' <summary>
''' Logo editor: the device's 128 x 64 LCD logo, one bit per pixel, each byte a column of eight rows
''' (row band by row band), shown four times enlarged; a click flips a pixel, Read loads a picture
''' file and Write sends the logo to the device in 32-byte parts through tempLcdBuff.
''' </summary>
Public Class frmLogo
    Public tempLcdBuff(31) As Byte
    Private Const W As Integer = 128, H As Integer = 64, Z As Integer = 4
    Private logo(W * H \ 8 - 1) As Byte

    Private Sub setPixel(ByVal x As Integer, ByVal y As Integer, ByVal black As Boolean)
        Dim i As Integer = (y \ 8) * W + x, m As Byte = CByte(1 << (y Mod 8))
        logo(i) = If(black, logo(i) Or m, logo(i) And Not m)
    End Sub

    Private Sub picLogo_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picLogo.Paint
        e.Graphics.Clear(Color.White)
        For y As Integer = 0 To H - 1
            For x As Integer = 0 To W - 1
                If (logo((y \ 8) * W + x) And (1 << (y Mod 8))) <> 0 Then e.Graphics.FillRectangle(Brushes.Black, x * Z, y * Z, Z, Z)
            Next
        Next
    End Sub

    Private Sub picLogo_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picLogo.MouseDown
        Dim x As Integer = e.X \ Z, y As Integer = e.Y \ Z
        If x < W AndAlso y < H Then
            setPixel(x, y, (logo((y \ 8) * W + x) And (1 << (y Mod 8))) = 0)
            picLogo.Invalidate()
        End If
    End Sub

    Private Sub btnRead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRead.Click
        If dlgOpen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Using bmp As New Bitmap(dlgOpen.FileName)
            For y As Integer = 0 To H - 1
                For x As Integer = 0 To W - 1
                    setPixel(x, y, x < bmp.Width AndAlso y < bmp.Height AndAlso bmp.GetPixel(x, y).GetBrightness() < 0.5)
                Next
            Next
        End Using
        picLogo.Invalidate()
    End Sub

    Private Sub btnWrite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWrite.Click
        mainForm.logoSta = 1
        Do While mainForm.serialLocked = True
            Threading.Thread.Sleep(100)
        Loop
        mainForm.serialLocked = True
        For part As Integer = 0 To logo.Length \ 32 - 1
            mainForm.logoPartNo = part
            Array.Copy(logo, part * 32, tempLcdBuff, 0, 32)
            mainForm.SendMessageLogo(mainForm.logoSta)
        Next
        mainForm.serialLocked = False
    End Sub
End Class
