Module BalletModule
    ''' <summary>
    ''' Bullets move before they are drawn, so a bullet that left the field is freed, not drawn.
    ''' </summary>
    Public Sub BalletMain()
        Dim i As Integer

        For i = 0 To BALLETS_MAX - 1
            If Not (oBallet(i) Is Nothing) Then
                oBallet(i).BalletMove()
                If (oBallet(i).Out = DTRUE) Then
                    oBallet(i) = Nothing
                Else
                    oBallet(i).Draw()
                End If
            End If
        Next
    End Sub

End Module
