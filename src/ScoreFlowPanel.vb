' Draws a running score strip in which each ScoreRecord in ScoreHistory is one point for team A or
' team B. Only the last ten points are shown, each as a blue circle holding that team's running
' total, with team A on an upper row and team B on a lower row. A first pass walks the full
' history to build each team's totals. A second pass lays the visible entries out left to right in
' order. ScoreHistory is read only while painting.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Public Class ScoreFlowPanel
    Inherits Panel

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ScoreHistory As New List(Of ScoreRecord)

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Font and drawing setup
        Dim scoreFont = New Font(Font.FontFamily, Font.Size + 1, FontStyle.Bold)
        Dim linePen = New Pen(Color.Blue, 3)
        Dim dotBrush = New SolidBrush(Color.Blue)
        Dim textBrush = New SolidBrush(Color.White)
        Dim circlePadding = 4

        ' Filter for displayed scores (last 10)
        Dim visibleCount = 10
        ' With 13 records the start index is 3, so records 3 to 12 are shown; with fewer than ten
        ' it is 0 and all are shown.
        Dim startIndexFiltered = Math.Max(0, ScoreHistory.Count - visibleCount)
        Dim filteredHistory = ScoreHistory.Skip(startIndexFiltered).ToList()
        Dim scoreValues As New List(Of Integer)

        ' Calculate cumulative scores, keeping only those of the filtered items
        Dim aScore = 0, bScore = 0

        For Each entry In ScoreHistory
            If entry.Team = TeamType.TeamA Then
                aScore += 1
            Else
                bScore += 1
            End If
            ' Totals count every entry so early points still add up, but a value is stored only
            ' from the start index onward, keeping scoreValues aligned index for index with
            ' filteredHistory.
            If ScoreHistory.IndexOf(entry) >= startIndexFiltered Then
                scoreValues.Add(If(entry.Team = TeamType.TeamA, aScore, bScore))
            End If
        Next

        ' Layout spacing
        Dim startX = 10
        Dim horizontalSpacing = 40
        Dim rowAY = 20
        Dim rowBY = 70

        For i = 0 To filteredHistory.Count - 1
            ' Each point takes a 40-pixel column, so the tenth lands at x = 370.
            Dim x = startX + i * horizontalSpacing
            Dim indicator = filteredHistory(i)
            Dim score = scoreValues(i).ToString()
            Dim textSize = g.MeasureString(score, scoreFont)

            ' Calculate center position for number and circle
            Dim centerX = x + textSize.Width / 2
            ' The row's top is 20 for team A and 70 for team B, and the center sits half the text
            ' height below it.
            Dim centerY = (If(indicator.Team = TeamType.TeamA, rowAY, rowBY)) + textSize.Height / 2

            ' Circle radius with a margin for visibility
            Dim circleRadius = Math.Max(textSize.Width, textSize.Height) / 2 + circlePadding
            Dim circleDiameter = circleRadius * 2

            ' Draw circle and score number
            g.FillEllipse(dotBrush, centerX - circleRadius, centerY - circleRadius, circleDiameter, circleDiameter)
            g.DrawString(score, scoreFont, textBrush, x, If(indicator.Team = TeamType.TeamA, rowAY, rowBY))
        Next

        scoreFont.Dispose()
        linePen.Dispose()
        dotBrush.Dispose()
        textBrush.Dispose()
    End Sub
End Class
