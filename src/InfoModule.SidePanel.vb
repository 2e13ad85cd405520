Imports DxLibDLL.DX
''' <summary>
''' Draws the side panels flanking the 320×480 play field described by the kBar constants. DrawInfo
''' blacks out both margins, then moves one running y cursor down the screen, printing score, high
''' score, juel and rank text in the left column and FPS and charge text in the right column at x
''' 500.
''' </summary>
Module InfoModule
    ''' <summary>
    ''' (640 / 80) - 1 gives 7.
    ''' </summary>
    Private Const m As Integer = (640 / 80) - 1
    Private Const kBar_X As Integer = 160
    Private Const kBar_Y As Integer = 0
    Private Const kBar_W As Integer = 320
    Private Const kBar_H As Integer = 480
    Private Const kGirl_MAXHP As Integer = 100

    Public Sub DrawInfo()
        Dim x, y As Integer
        '完全な黒で上下を塗りつぶす
        DxLibDLL.DX.DrawBox(0, 0, 159, 479, GetColor(0, 0, 0), 1)
        DxLibDLL.DX.DrawBox(479, 0, 639, 479, GetColor(0, 0, 0), 1)

        ' Rows are placed by advancing y, e.g. SCORE label at 20, its value at 40, HISCORE at 60.
        y = 20
        OutlineString("ミナセあおい", "SCORE", 10, y, 3)
        y = y + 20
        x = 30
        DxLibDLL.DX.DrawString(x, y, FormatScore(oScore.Score), GetColor(255, 255, 255))
        y = y + 20
        OutlineString("ハイスコア", "HISCORE", 10, y, 3)
        y = y + 20
        DxLibDLL.DX.DrawString(x, y, FormatScore(oScore.HiScore), GetColor(255, 255, 255))
        y = y + 30
        DxLibDLL.DX.DrawString(x - 10, y, "GAIN JUEL", GetColor(255, 255, 255))
        ' GAIN JUEL label sits at x 20 and its value at x 40.
        x = x + 10
        y = y + 20
        DxLibDLL.DX.DrawString(x, y, FormatScore(vGetJuel), GetColor(255, 255, 255))
        y = y + 30
        ' RankUp moves to the next level every 20 points, hence the /20.
        DxLibDLL.DX.DrawString(10, y, String.Format("RANK {0} ({1}/20)", vRankLev, vRankPnt), GetColor(255, 255, 255))
        y = y + 20
        y = y + 30
        ' Reaching here, y is 210, so the right-column text begins below the rank row's height.
        DxLibDLL.DX.DrawString(500, y, String.Format("FPS:{0}", oFps.CurrentFPS), GetColor(255, 255, 255))
        
        y = y + 30
        DxLibDLL.DX.DrawString(500, y, String.Format("CHARGE SHOT"), GetColor(255, 255, 255))
        y = y + 20

        Dim vs As Integer
        ' Scales the charge to the bar. CHARGE_MAX / BAR_MAX is 10, so a charge of 500 gives 50.
        ' The result is capped at BAR_MAX.
        vs = CShort(vChargeUse / (CHARGE_MAX / BAR_MAX))
        If (vs > BAR_MAX) Then
            vs = BAR_MAX
        End If

    End Sub

    Public Sub DrawBossHP()

    End Sub

End Module
