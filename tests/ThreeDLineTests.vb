Public Class ThreeDLineTests
    Private ReadOnly line As New ThreeDLine With {.HeaderText = "Caption"}
    Private textEnd, mid As Integer

    ' Puts the control on a form and paints it; textEnd and mid are where the caption's
    ' measured width ends and half its measured height.
    Private Function Paint() As Bitmap
        Dim form As New Form()
        form.Controls.Add(line)
        Dim bmp As New Bitmap(line.Width, line.Height)
        line.DrawToBitmap(bmp, New Rectangle(Point.Empty, line.Size))
        Dim size = Graphics.FromImage(bmp).MeasureString(line.HeaderText, line.Font)
        textEnd = CInt(size.Width)
        mid = CInt(size.Height) \ 2
        Return bmp
    End Function

    ' Whether every pixel of row y from x0 to x1 is painted, or (ink False) none is.
    Private Function Row(bmp As Bitmap, y As Integer, x0 As Integer, x1 As Integer, ink As Boolean) As Boolean
        For x = x0 To x1
            If (bmp.GetPixel(x, y).ToArgb() <> line.BackColor.ToArgb()) <> ink Then Return False
        Next
        Return True
    End Function

    <Fact>
    Public Sub CaptionThenLineToTheRightEdgeAtMidTextHeight()
        Dim bmp = Paint()
        Assert.Equal(New Size(150, 16), line.Size)
        ' The caption's ink, then the line from its end at mid height, and nothing above it.
        Assert.False(Row(bmp, mid + 1, 0, textEnd - 1, False))
        Assert.True(Row(bmp, mid, textEnd, line.Width - 2, True))
        Assert.True(Row(bmp, mid - 1, textEnd, line.Width - 1, False))
    End Sub

    <Fact>
    Public Sub SpacingLeavesAGapBeforeTheLine()
        line.Spacing = 20
        Dim bmp = Paint()
        Assert.True(Row(bmp, mid, textEnd + 1, textEnd + 19, False))
        Assert.True(Row(bmp, mid, textEnd + 20, line.Width - 2, True))
    End Sub

    ' Whether painting the line Raised instead of Etched leaves every pixel as it was.
    Private Function LineStyleChangesNothing() As Boolean
        line.LineStyle = Border3DStyle.Etched
        Dim etched = Paint()
        line.LineStyle = Border3DStyle.Raised
        Dim raised = Paint()
        For y = 0 To line.Height - 1
            For x = 0 To line.Width - 1
                If etched.GetPixel(x, y) <> raised.GetPixel(x, y) Then Return False
            Next
        Next
        Return True
    End Function

    <Fact>
    Public Sub LineStyleChangesTheLine()
        Assert.False(LineStyleChangesNothing())
    End Sub

    <Fact>
    Public Sub NoLineWhereTextAndSpacingReachTheWidth()
        Paint()
        line.Spacing = line.Width - textEnd
        Assert.True(LineStyleChangesNothing())
        line.HeaderText = "A caption far too long for its line"
        line.Spacing = 0
        Assert.True(LineStyleChangesNothing())
    End Sub
End Class
