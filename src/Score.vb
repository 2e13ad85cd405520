''' <summary>
''' Holds the running score and a high score that starts at 50000. GainScore lifts the high score
''' whenever the running score passes it, and Reset clears only the running score.
''' </summary>
Public Class Score

    Private fScore As Long
    Private fHiscore As Long


    Public Sub New()
        fScore = 0
        fHiscore = 50000

    End Sub

    Public Sub GainScore(pPts As Integer)
        fScore += pPts
        If fScore > fHiscore Then
            fHiscore = fScore
        End If
    End Sub
    Public Sub Reset()
        fScore = 0
    End Sub
    Public ReadOnly Property Score() As Long
        Get
            Return fScore
        End Get


    End Property

    Public ReadOnly Property HiScore() As Long
        Get
            Return fHiscore
        End Get
    End Property
End Class
