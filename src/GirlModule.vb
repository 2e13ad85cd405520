''' <summary>
''' Runs the player's per-frame update and then draws the player, skipping both when oGirl is
''' Nothing.
''' </summary>
Module GirlModule

    Public Sub GirlMain()

        GirlMove()
        GirlDraw()

    End Sub

    Public Sub GirlMove()

        If oGirl IsNot Nothing Then
            oGirl.MoveGirl()
        End If

    End Sub

    Public Sub GirlDraw()

        If oGirl IsNot Nothing Then
            If oGirl.Invinsible = 1 Then

                ' While invincible, the player is drawn only on even vScroll frames, so it blinks.
                If vScroll Mod 2 = 0 Then

                    oGirl.Draw()

                    oGirl.DrawHit()
                End If
            Else

                oGirl.Draw()

                oGirl.DrawHit()
            End If
        End If

    End Sub

End Module
