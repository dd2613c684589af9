''' <summary>
''' Dial gauge of the monitor window: a 270 degree scale from 0 to MaxValue with a major mark and
''' number every ScaleLinesMajorStepValue, five coloured bands (0 normal, 1 low warning, 2 high
''' warning, 3 low shutdown, 4 high shutdown) and a needle at Value. Range_Idx picks the band that
''' RangeEnabled, RangeStartValue and RangeEndValue read and write.
''' </summary>
Public Class AGauge
    Inherits Control

    ''' <summary>
    ''' mIdx starts at 0, and each array holds five entries, indexes 0 to 4. Range_Idx must stay in
    ''' that range, or the Range properties throw IndexOutOfRangeException.
    ''' </summary>
    Private mValue As Single, mMax As Single = 100, mStep As Single = 10, mIdx As Integer
    Private rEnabled(4) As Boolean, rStart(4), rEnd(4) As Single
    Private Shared ReadOnly rColor() As Color = {Color.LimeGreen, Color.Gold, Color.Orange, Color.Red, Color.Red}

    Public Sub New()
        ' ResizeRedraw repaints the whole dial on resize, because every size in OnPaint is taken
        ' from the current Width and Height.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        Size = New Size(150, 150)
    End Sub

    Public Property Value() As Single
        Get
            Return mValue
        End Get
        Set(ByVal v As Single)
            mValue = v : Invalidate()
        End Set
    End Property

    Public Property MaxValue() As Single
        Get
            Return mMax
        End Get
        Set(ByVal v As Single)
            mMax = v : Invalidate()
        End Set
    End Property

    Public Property ScaleLinesMajorStepValue() As Single
        Get
            Return mStep
        End Get
        Set(ByVal v As Single)
            mStep = v : Invalidate()
        End Set
    End Property

    Public Property Range_Idx() As Integer
        Get
            Return mIdx
        End Get
        Set(ByVal v As Integer)
            ' There is no Invalidate here, because changing the index alone changes nothing that
            ' is drawn.
            mIdx = v
        End Set
    End Property

    Public Property RangeEnabled() As Boolean
        Get
            Return rEnabled(mIdx)
        End Get
        Set(ByVal v As Boolean)
            rEnabled(mIdx) = v : Invalidate()
        End Set
    End Property

    Public Property RangeStartValue() As Single
        Get
            Return rStart(mIdx)
        End Get
        Set(ByVal v As Single)
            rStart(mIdx) = v : Invalidate()
        End Set
    End Property

    Public Property RangeEndValue() As Single
        Get
            Return rEnd(mIdx)
        End Get
        Set(ByVal v As Single)
            rEnd(mIdx) = v : Invalidate()
        End Set
    End Property

    ' Angle in degrees (clockwise from 3 o'clock) of a scale value; the scale runs from 135 to 405.
    Private Function angleOf(ByVal v As Single) As Single
        If mMax <= 0 Then Return 135
        ' The fraction is clamped to 0 to 1. With mMax 100, v 50 gives 270 (straight up), v 150
        ' gives 405 and v -5 gives 135.
        Return 135 + 270 * Math.Max(0, Math.Min(1, v / mMax))
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.Clear(BackColor)
        ' The 4-pixel margin keeps the outline inside the control, so 150 x 150 gives r 71.
        Dim r As Single = Math.Min(Width, Height) / 2 - 4
        If r < 10 Then Return
        Dim cx As Single = Width / 2, cy As Single = Height / 2
        ' rb centres each band stroke of width band inside the outline. With r 71, band is 7.1 and
        ' the stroke spans radii 63.9 to 71.
        Dim band As Single = r / 10, rb As Single = r - band / 2
        For i As Integer = 0 To 4
            If rEnabled(i) AndAlso rEnd(i) > rStart(i) Then
                Using p As New Pen(rColor(i), band)
                    ' The sweep is the angle difference, and bands are drawn in index order, so a
                    ' later band covers an earlier one where they overlap.
                    g.DrawArc(p, cx - rb, cy - rb, 2 * rb, 2 * rb, angleOf(rStart(i)), angleOf(rEnd(i)) - angleOf(rStart(i)))
                End Using
            End If
        Next
        Using p As New Pen(ForeColor), b As New SolidBrush(ForeColor), sf As New StringFormat()
            sf.Alignment = StringAlignment.Center : sf.LineAlignment = StringAlignment.Center
            g.DrawArc(p, cx - r, cy - r, 2 * r, 2 * r, 135, 270)
            If mStep > 0 AndAlso mMax > 0 Then
                ' The mStep / 1000 slack lets the last mark at mMax survive float accumulation.
                ' With max 100 and step 10 there are 11 marks. With max 95 the last mark is 90.
                For v As Single = 0 To mMax + mStep / 1000 Step mStep
                    Dim a As Double = angleOf(v) * Math.PI / 180
                    Dim c As Single = CSng(Math.Cos(a)), s As Single = CSng(Math.Sin(a))
                    g.DrawLine(p, cx + c * r, cy + s * r, cx + c * (r - 2 * band), cy + s * (r - 2 * band))
                    ' Rounding to one decimal hides accumulation residue such as 0.3000001.
                    g.DrawString(Math.Round(v, 1).ToString(), Font, b, cx + c * (r - 4 * band), cy + s * (r - 4 * band), sf)
                Next
            End If
            ' The number shows the raw value, even where the needle is clamped at an end of the
            ' scale.
            g.DrawString(mValue.ToString(), Font, b, cx, cy + r / 2, sf)
        End Using
        Dim na As Double = angleOf(mValue) * Math.PI / 180
        Using p As New Pen(Color.Red, 3)
            g.DrawLine(p, cx, cy, cx + CSng(Math.Cos(na)) * (r - band), cy + CSng(Math.Sin(na)) * (r - band))
        End Using
        ' The hub is drawn last, so it covers the needle's base.
        g.FillEllipse(Brushes.DimGray, cx - band, cy - band, 2 * band, 2 * band)
    End Sub
End Class
