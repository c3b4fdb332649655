''' <summary>
''' Holds which team scored a single point; TeamA is 0 and TeamB is 1.
''' </summary>
<Serializable>
Public Class ScoreRecord
    Public Property Team As TeamType
End Class


Public Enum TeamType
        TeamA = 0
        TeamB = 1
End Enum
