''' <summary>
''' Draws every active explosion and frees its slot once beErase is 1. The player's explosion is
''' kept separately; when it finishes it sets vFade to 255, which starts GameMain's fade-out.
''' </summary>
Module VanishModule
    Public Sub VanishMain()
        VanishDraw()
    End Sub
    Public Sub VanishDraw()
        Dim i As Integer

        For i = 0 To VANISH_MAX - 1
            If Not (oVanish(i) Is Nothing) Then
                oVanish(i).VanishDraw()
                If oVanish(i).beErase = 1 Then
                    oVanish(i) = Nothing

                End If

            End If
        Next

        If Not (oGirlVanish Is Nothing) Then
            oGirlVanish.VanishDraw()
            If oGirlVanish.beErase = 1 Then
                oGirlVanish = Nothing
                vFade = 255
            End If
        End If
    End Sub

End Module
