''' <summary>
''' Draws a GroupBox frame as a solid border in BorderColor at BorderWidth; the base painting is not
''' called. OnPaint starts the border half the caption height down, so a 14-pixel caption moves the
''' top edge 7 pixels and the line runs through the text's middle. It then fills a caption-sized
''' rectangle 6 pixels from the left with BackColor and draws the text over it in ForeColor, which
''' hides the border behind the caption.
''' </summary>
Public Class myGroupBox
    Inherits GroupBox

    Dim _borderColor As Color
    Dim _borderWidth As Integer


    Public Property BorderWidth() As Integer
        Get
            Return _borderWidth
        End Get
        Set(ByVal value As Integer)
            _borderWidth = value
        End Set
    End Property
    Public Property BorderColor() As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal value As Color)
            _borderColor = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim tSize As Size = TextRenderer.MeasureText(Me.Text, Me.Font)
        Dim borderRect As Rectangle = Me.ClientRectangle
        borderRect.Y = CType((borderRect.Y + (tSize.Height / 2)), Integer)
        borderRect.Height = CType((borderRect.Height - (tSize.Height / 2)), Integer)
        ControlPaint.DrawBorder(e.Graphics, borderRect, _borderColor, _borderWidth, ButtonBorderStyle.Solid, _borderColor, _borderWidth, ButtonBorderStyle.Solid, _borderColor, _borderWidth, ButtonBorderStyle.Solid, _borderColor, _borderWidth, ButtonBorderStyle.Solid)

        Dim textRect As Rectangle = Me.ClientRectangle
        textRect.X = textRect.X + 6
        textRect.Width = tSize.Width
        textRect.Height = tSize.Height
        Using backBrush As New SolidBrush(Me.BackColor)
            e.Graphics.FillRectangle(backBrush, textRect)
        End Using
        Using foreBrush As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(Me.Text, Me.Font, foreBrush, textRect)
        End Using
    End Sub

End Class
