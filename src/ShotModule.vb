''' <summary>
''' Each frame it moves every live shot in slots 0 to SHOTS_MAX - 1 and frees a slot once that
''' sprite reports Out, then draws the shots that remain in a separate pass.
''' </summary>
Module ShotModule
    Public Sub ShotMain()
        ShotMove()
        ShotDraw()
    End Sub

    Public Sub ShotMove()
        Dim i As Integer

        For i = 0 To SHOTS_MAX - 1
            If Not (oShot(i) Is Nothing) Then
                oShot(i).ShotMove()
                If (oShot(i).Out = DTRUE) Then
                    oShot(i) = Nothing
                End If
            End If
        Next
    End Sub

    Public Sub ShotDraw()
        Dim i As Integer

        For i = 0 To SHOTS_MAX - 1
            If Not (oShot(i) Is Nothing) Then
                oShot(i).Draw()
            End If
        Next
    End Sub

End Module
