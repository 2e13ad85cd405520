' Draws the on-screen information with DxLib. Score and hi-score appear as zero-padded numbers.
' The heroine's HP and bomb stock appear as rows of icons, MP as a gauge, and a separate bar shows
' the boss's lost HP.
Imports DxLibDLL

Module InfoModule
    Public Sub DrawInfo()
        Dim lRed As Long = DX.GetColor(255, 0, 0)
        Dim lWhite As Long = DX.GetColor(255, 255, 255)
        Dim lYellow As Long = DX.GetColor(255, 255, 0)
        Dim lBlack As Long = DX.GetColor(0, 0, 0)
        Dim lX, lY As Integer
        Dim i, lV As Integer
        ' On the clear screen nothing is drawn; on the title only the two score lines are drawn.
        If Func = FUNC_CLEAR Then Exit Sub
        DX.DrawString(165, 5, "SCORE", lRed)
        ' The format pads to eight digits, so 1234 shows as 00001234.
        DX.DrawString(165, 30, Format(oScore.Score, "00000000"), lWhite)
        DX.DrawString(375, 5, "HI-SCORE", lRed)
        DX.DrawString(375, 30, Format(oScore.HiScore, "00000000"), lWhite)
        If Func = FUNC_TITLE Then Exit Sub
        DX.DrawString(165, 420, "HP", lRed)
        If oGirl IsNot Nothing Then
            If oGirl.HP > 0 Then
                For i = 1 To oGirl.HP
                    ' Icons step 20 pixels right, so HP 3 draws at x 165, 185 and 205.
                    DX.DrawGraph(165 + (i - 1) * 20, 450, hHP, 1)

                Next i
            End If
        End If
        DX.DrawString(375, 360, "QUICK", lRed)
        If oGirl IsNot Nothing Then
            If oGirl.Bomb > 0 Then
                For i = 1 To oGirl.Bomb
                    DX.DrawGraph(375 + (i - 1) * 20, 380, hBombG, 1)
                Next i
            End If
        End If

        '最後にゲージ
        DX.DrawString(375, 420, "BURST", lRed)
        lX = 375
        lY = 450
        DX.DrawBox(lX, lY, lX + BAR_MAX, lY + 8, lBlack, 0)
        If oGirl IsNot Nothing Then
            ' The fill is proportional to MP. MP at a quarter of CHARGE_MAX fills a quarter of the
            ' outline drawn above, rounded to a whole pixel on assignment.
            lV = oGirl.MP / CHARGE_MAX * BAR_MAX
            DX.DrawBox(lX, lY, lX + lV, lY + 8, lYellow, 1)
        End If

    End Sub
    Public Sub DrawBossHP()
        Dim lLength As Integer
        Dim lBlue As Long = DX.GetColor(0, 0, 255)
        Dim lRed As Long = DX.GetColor(255, 0, 0)
        If oEnemy(vBossID) Is Nothing Then
            lLength = 310
        Else
            ' The red length grows as the boss loses HP out of 300. HP 150 gives 155 pixels, and a
            ' boss whose slot is empty shows the full 310.
            lLength = (300 - oEnemy(vBossID).HP) / 300 * 310
        End If

        DX.DrawBox(165, 60, 470, 70, lBlue, 1)
        DX.DrawBox(165, 60, 165 + lLength, 70, lRed, 1)

    End Sub

End Module
