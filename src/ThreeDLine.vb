''' <summary>
''' A user control that draws its text at the top-left corner and, to the right of it, a horizontal
''' 3D line that runs to the right edge, like a section header. Setting the text always repaints the
''' control, while LineStyle and Spacing repaint only when the value actually changes. The
''' constructor turns on double buffering and redraw on resize, so the line's length keeps up with
''' the control's width.
''' </summary>
Friend Class ThreeDLine
    Inherits System.Windows.Forms.UserControl

#Region " Members "
    Private m_iSpacing As Integer
    Private m_lineStyle As Border3DStyle = Border3DStyle.Etched
#End Region

#Region " Properties "
    <System.ComponentModel.Category("Appearance")> _
    Public Property HeaderText() As String
        Get
            Return Text
        End Get
        Set(ByVal Value As String)
            Text = Value
            Invalidate()
        End Set
    End Property

    'The 3D style of the line
    <System.ComponentModel.Category("Appearance")> _
    Public Property LineStyle() As Border3DStyle
        Get
            Return m_lineStyle
        End Get
        Set(ByVal Value As Border3DStyle)
            If Value <> m_lineStyle Then
                m_lineStyle = Value
                Invalidate()
            End If
        End Set
    End Property

    'The space between the text and the line in pixels
    <System.ComponentModel.Category("Appearance")> _
    Public Property Spacing() As Integer
        Get
            Return m_iSpacing
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_iSpacing Then
                m_iSpacing = Value
                Invalidate()
            End If
        End Set
    End Property
#End Region

#Region " Methods "
    'Draw the line
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        'The text background and foreground color follow the control settings.
        Dim g As Graphics = e.Graphics
        Dim font As Font = Me.Font
        Dim brush As New SolidBrush(ForeColor)
        Dim sf As System.Drawing.StringFormat = System.Drawing.StringFormat.GenericTypographic
        Dim size As SizeF
        size = g.MeasureString(Text, font)
        g.DrawString(Text, font, brush, 0, 0, sf)
        brush.Dispose()
        sf.Dispose()
        Dim s As Point
        ' The line is drawn only if the text plus the spacing leaves room; for example, with text
        ' 80 px wide, a spacing of 4 and a width of 200, the line starts at x 84 and is 116 px
        ' long.
        If size.Width + Spacing < Width Then
            s.X = CInt(size.Width + Spacing)
            ' Placing the line at half the text height puts it level with the middle of the text.
            s.Y = CInt(size.Height \ 2)
            ' Only the top edge of this 5-pixel-high rectangle is drawn, so it shows as a single
            ' line.
            ControlPaint.DrawBorder3D(g, s.X, s.Y, Width - s.X, 5, m_lineStyle, Border3DSide.Top)
        End If
        MyBase.OnPaint(e)
    End Sub
#End Region
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.ResizeRedraw, True)

        UpdateStyles()
    End Sub
End Class
