Module Program
    ' Shows a form with a ScoreFlowPanel holding one point per letter of the first argument.
    Sub Main(args As String())
        Dim panel As New ScoreFlowPanel With {.Dock = DockStyle.Fill}
        For Each letter In If(args.Length > 0, args(0), "")
            panel.ScoreHistory.Add(New ScoreRecord With {.Team = If(letter = "A"c, TeamType.TeamA, TeamType.TeamB)})
        Next
        Dim form As New Form With {.Width = 440, .Height = 160}
        form.Controls.Add(panel)
        Application.Run(form)
    End Sub
End Module
