''' <summary>
''' Checks ScoreFlowPanel by painting it into a bitmap and reading pixels. Draw fills ScoreHistory
''' from a letter string, IsCircle samples one pixel where a column's circle is expected, and
''' SamePixels compares two whole images. The tests assume a fixed layout: TeamA's row at y 20,
''' TeamB's row at y 70, and columns 40 pixels apart starting at x 10.
''' </summary>
Public Class ScoreFlowPanelTests
    ' Paints a panel whose history holds one point per letter: A for TeamA, any other for TeamB.
    Private Shared Function Draw(teams As String) As Bitmap
        Dim panel As New ScoreFlowPanel With {.Width = 460, .Height = 110}
        For Each letter In teams
            panel.ScoreHistory.Add(New ScoreRecord With {.Team = If(letter = "A"c, TeamType.TeamA, TeamType.TeamB)})
        Next
        Dim image As New Bitmap(panel.Width, panel.Height)
        panel.DrawToBitmap(image, New Rectangle(Point.Empty, image.Size))
        Return image
    End Function

    ' Just left of the number, inside the circle of column i in the row at rowY.
    Private Shared Function IsCircle(image As Bitmap, i As Integer, rowY As Integer) As Boolean
        ' For column 2 in TeamB's row this samples pixel (88, 78), and it needs an exact ARGB
        ' match against pure blue.
        Return image.GetPixel(10 + i * 40 - 2, rowY + 8).ToArgb() = Color.Blue.ToArgb()
    End Function

    Private Shared Function SamePixels(a As Bitmap, b As Bitmap) As Boolean
        ' Both images are assumed to be the same size, which holds here because Draw always makes
        ' 460 by 110 bitmaps.
        For x = 0 To a.Width - 1
            For y = 0 To a.Height - 1
                If a.GetPixel(x, y) <> b.GetPixel(x, y) Then Return False
            Next
        Next
        Return True
    End Function

    <Fact>
    Public Sub EachPointTakesItsTeamsRowInItsOwnColumn()
        Dim image = Draw("AB")
        Assert.True(IsCircle(image, 0, 20))
        Assert.False(IsCircle(image, 0, 70))
        Assert.True(IsCircle(image, 1, 70))
        Assert.False(IsCircle(image, 1, 20))
    End Sub

    <Fact>
    Public Sub OnlyTheLastTenPointsAreDrawn()
        ' There are eleven points, so the leading A should be dropped: all ten visible columns
        ' show B, and column 10 stays empty.
        Dim image = Draw("A" & New String("B"c, 10))
        For i = 0 To 9
            Assert.True(IsCircle(image, i, 70))
            Assert.False(IsCircle(image, i, 20))
        Next
        Assert.False(IsCircle(image, 10, 70))
    End Sub

    <Fact>
    Public Sub RunningTotalsCountHiddenPointsOfTheSameTeamOnly()
        Dim tenA = Draw(New String("A"c, 10))
        ' A hidden B ahead of ten A's must leave the image unchanged. A hidden eleventh A must
        ' change it, because A's running totals count it.
        Assert.True(SamePixels(Draw("B" & New String("A"c, 10)), tenA))
        Assert.False(SamePixels(Draw(New String("A"c, 11)), tenA))
    End Sub
End Class
