' Drives the whole game as a frame loop over the state value Func: init, title, play setup, play,
' stage clear, game over and quit. Each frame updates the FPS counter, clears the back screen,
' runs the current state, overlays the info panel, flips the screen, checks for quit and waits.
' The states hand over only by assigning Func, often with music changes. Rank, stage and loop
' counters live here as shared globals, along with the pool reset used between plays and stages.
Imports DxLibDLL.DX
Module MainModule

    ''' <summary>
    ''' Frame counter shared by StageClear and GameOver; GameMain zeroes it just before switching to
    ''' either state.
    ''' </summary>
    Private vGameOverCnt As Integer

    '　Mainモジュールの本体の開始となるプロシージャ
    Sub Main()
        Form1.Hide() 'フォームはまだいらん
        DxInit() 'DXライブラリの初期化
        oFps = New FPS() 'FPSクラスの生成

        '変数を初期化
        Func = FUNC_INIT '現在の処理を初期化
        ' Each pass is one frame, and the order inside it sets what is drawn over what.
        Do While True '無限ループだけど中で抜ける
            oFps.Update()
            DxLibDLL.DX.ClearDrawScreen() '表画面の消去

            Select Case Func '機能ごとの処理
                ' Runs once, on the first frame: it loads assets, creates the Key and Score
                ' objects, then moves to the title.
                Case FUNC_INIT
                    ImageLoad() '画像の読み込み
                    GameInit() 'ゲームの初期化
                    Func = FUNC_TITLE

                Case FUNC_TITLE
                    Title() 'タイトル画面
                ' The play setup takes a single frame, then hands over to the main game.
                Case FUNC_PLAYINIT
                    PlayInit() 'プレイの初期化処理
                    Func = FUNC_MAIN

                Case FUNC_MAIN
                    GameMain() 'メインゲームの処理
                Case FUNC_CLEAR
                    StageClear() 'クリアの処理
                Case FUNC_GAMEOVER
                    GameOver() 'ゲームオーバーの処理
                Case FUNC_QUIT
                    Exit Do 'DoWhileループを抜ける(ゲ―ムの終了)

            End Select

            '背景の上にかぶせる(情報パネル)
            DrawInfo()

            ' The info panel and the FPS readout are drawn after the state's output, so they sit
            ' over it in every state.
            If oConfig.ShowFPS = 1 Then
                oFps.Draw()
            End If
            '裏画面の内容を表画面に反映する
            DxLibDLL.DX.ScreenFlip()

            ' The quit check comes after the flip, so the last frame is shown; a ProcessMessage
            ' result of -1 or the Escape key leaves the loop.
            If CheckQuit() = 1 Then
                '戻り値が１ならエスケープキー
                Exit Do
            End If
            oFps.Wait()

        Loop

        DxLibDLL.DX.DxLib_End() 'DxLibの後始末
        End
    End Sub

    ''' <summary>
    ''' The window mode and title are set before DxLib_Init, because DxLib takes the window mode at
    ''' init. All drawing then targets the back screen, and ScreenFlip in Main shows it.
    ''' </summary>
    Public Sub DxInit()
        DxLibDLL.DX.ChangeWindowMode(WindowMode)
        DxLibDLL.DX.SetWindowText(sTitle)
        ' ＤＸライブラリ初期化処理
        DxLibDLL.DX.DxLib_Init()
        '描画先を裏画面にするぜ☆
        DxLibDLL.DX.SetDrawScreen(DX_SCREEN_BACK)

    End Sub
    Public Sub ImageLoad()
        hBack(0) = DxLibDLL.DX.LoadGraph("m\back_s1.bmp")
        hBack(1) = DxLibDLL.DX.LoadGraph("m\back_s2.bmp")
        hBack(2) = DxLibDLL.DX.LoadGraph("m\back_s3.bmp")
        hBack(3) = DxLibDLL.DX.LoadGraph("m\back_s4.bmp")
        hBack(4) = DxLibDLL.DX.LoadGraph("m\back_s5.bmp")
        ' Black becomes transparent for graphs loaded after this call; the five background strips
        ' were loaded before it.
        DxLibDLL.DX.SetTransColor(0, 0, 0)
        hGirl = DxLibDLL.DX.LoadGraph("m\mychara.bmp")
        ' The hShot index matches SHOT_NORMAL (0) and SHOT_LASER (1).
        hShot(0) = DxLibDLL.DX.LoadGraph("m\shot.bmp")
        hShot(1) = DxLibDLL.DX.LoadGraph("m\laser.bmp")
        ' By file name, hEnemy holds air types in 0 to 4, ground types in 5 and 6, mid-bosses in 7
        ' and 8, and bosses in 9 to 13.
        hEnemy(0) = DxLibDLL.DX.LoadGraph("m\air_1.bmp")
        hEnemy(1) = DxLibDLL.DX.LoadGraph("m\air_2.bmp")
        hEnemy(2) = DxLibDLL.DX.LoadGraph("m\air_3.bmp")
        hEnemy(3) = DxLibDLL.DX.LoadGraph("m\air_4.bmp")
        hEnemy(4) = DxLibDLL.DX.LoadGraph("m\air_5.bmp")
        hEnemy(5) = DxLibDLL.DX.LoadGraph("m\ground_1.bmp")
        hEnemy(6) = DxLibDLL.DX.LoadGraph("m\ground_2.bmp")
        hEnemy(7) = DxLibDLL.DX.LoadGraph("m\midboss1.bmp")
        hEnemy(8) = DxLibDLL.DX.LoadGraph("m\midboss2.bmp")
        hEnemy(9) = DxLibDLL.DX.LoadGraph("m\boss1.bmp")
        hEnemy(10) = DxLibDLL.DX.LoadGraph("m\boss2.bmp")
        hEnemy(11) = DxLibDLL.DX.LoadGraph("m\boss3.bmp")
        hEnemy(12) = DxLibDLL.DX.LoadGraph("m\boss4.bmp")
        hEnemy(13) = DxLibDLL.DX.LoadGraph("m\boss5.bmp")
        hBallet = DxLibDLL.DX.LoadGraph("m\bal.bmp")
        ' hVanish is indexed by VANISH_SMALL, VANISH_MIDDLE and VANISH_LARGE (0 to 2).
        hVanish(0) = DxLibDLL.DX.LoadGraph("m\vanishing_s.bmp")
        hVanish(1) = DxLibDLL.DX.LoadGraph("m\vanishing_m.bmp")
        hVanish(2) = DxLibDLL.DX.LoadGraph("m\vanishing_l.bmp")
        ' hItem follows the ITEM_* order: small score, large score, power, bomb, HP.
        hItem(0) = DxLibDLL.DX.LoadGraph("m\ItemSc_S.bmp")
        hItem(1) = DxLibDLL.DX.LoadGraph("m\ItemSc_L.bmp")
        hItem(2) = DxLibDLL.DX.LoadGraph("m\ItemPow.bmp")
        hItem(3) = DxLibDLL.DX.LoadGraph("m\ItemBomb.bmp")
        hItem(4) = DxLibDLL.DX.LoadGraph("m\ItemHP.bmp")
        hBombEffect = DxLibDLL.DX.LoadGraph("m\bombEffect.bmp")
        hHP = DxLibDLL.DX.LoadGraph("m\HP.bmp")
        hBombG = DxLibDLL.DX.LoadGraph("m\bomb.bmp")
        hTitle = DxLibDLL.DX.LoadGraph("m\titlelogo.bmp")
        hRENVETIX = DxLibDLL.DX.LoadGraph("m\ssdlogo.bmp")
        hClear = DxLibDLL.DX.LoadGraph("m\clear.bmp")
        hGameOver = DxLibDLL.DX.LoadGraph("m\gameover.bmp")

        'BGM,SE
        hSTitle = DxLibDLL.DX.LoadSoundMem("m\Theme.mp3")
        hSBGM = DxLibDLL.DX.LoadSoundMem("m\stage.mp3")
        hSBoss = DxLibDLL.DX.LoadSoundMem("m\boss.mp3")
        hSClear = DxLibDLL.DX.LoadSoundMem("m\clear.mp3")
        hSShot = DxLibDLL.DX.LoadSoundMem("m\shot.mp3")
        hSLaser = DxLibDLL.DX.LoadSoundMem("m\laser.mp3")
        hSJuel = DxLibDLL.DX.LoadSoundMem("m\coin.mp3")
        hSPow = DxLibDLL.DX.LoadSoundMem("m\powerup.mp3")
        hSBangS = DxLibDLL.DX.LoadSoundMem("m\bomb_s.wav")
        hSBangB = DxLibDLL.DX.LoadSoundMem("m\bomb_b.mp3")
        hSBombQ = DxLibDLL.DX.LoadSoundMem("m\bomb_q.mp3")
        hSBombB = DxLibDLL.DX.LoadSoundMem("m\bomb_barst.mp3")
        hSDamage = DxLibDLL.DX.LoadSoundMem("m\damage.wav")
        hSDown = DxLibDLL.DX.LoadSoundMem("m\out.mp3")
        hSCharge = DxLibDLL.DX.LoadSoundMem("m\Charge.mp3")

    End Sub

    Public Sub GameInit()
        ' Score is created only here, so HiScore survives from one play to the next; PlayInit only
        ' calls Reset.
        oKey = New Key()
        oScore = New Score()
        ' The title music loops until Title stops it when play starts.
        DxLibDLL.DX.PlaySoundMem(hSTitle, DxLibDLL.DX.DX_PLAYTYPE_LOOP)

    End Sub

    Public Sub Title()
        Dim strMSG As String = "PUSH SPACE KEY"
        Dim p As Integer
        Dim w As Integer
        Dim h As Integer

        '背景標示
        DxLibDLL.DX.DrawGraph(SCREEN_X, SCREEN_Y, hBack(0), 0)

        'グラフィックのサイズを取得する
        DxLibDLL.DX.GetGraphSize(hTitle, w, h)
        'Title画像を中心寄せをして表示
        DxLibDLL.DX.DrawGraph(320 - w / 2 + 5, 100, hTitle, 1)

        '文字列の幅を取得する
        p = DxLibDLL.DX.GetDrawStringWidth(strMSG, Len(strMSG))
        '文字列を中心寄せして表示する
        DxLibDLL.DX.DrawString(320 - p / 2, 300, strMSG, DxLibDLL.DX.GetColor(255, 255, 255))

        DxLibDLL.DX.GetGraphSize(hRENVETIX, w, h)
        ' Centred on x 320, the middle of the play area (160 + 320 / 2); for example, a logo 200
        ' wide is drawn at x 220.
        DxLibDLL.DX.DrawGraph(320 - w / 2, 400, hRENVETIX, 1)


        ' And keeps the PAD_INPUT_10 bit of pad 1's state, and VB treats any nonzero result as
        ' True.
        If (DxLibDLL.DX.GetJoypadInputState(DxLibDLL.DX.DX_INPUT_PAD1) And DxLibDLL.DX.PAD_INPUT_10) Then
            DxLibDLL.DX.StopSoundMem(hSTitle)
            Func = FUNC_PLAYINIT
        End If

    End Sub

    Public Sub PlayInit()
        vRankLev = 0
        vRankPnt = 0
        ' The pools are emptied before the new Girl exists, so nothing from a previous play
        ' remains.
        ObjectClear()

        'ゲームに必要な変数を初期化
        'ゲームに必要なオブジェクトの生成
        oGirl = New Girl(320, 430)
        ' Resets only the current score; the high score is kept.
        oScore.Reset()

        vBossFlag = 0

        ' A new play always starts at loop 1, stage 1, with fresh per-stage counters.
        vStage = 1
        vLoop = 1
        ClearStageInfo()

        DxLibDLL.DX.PlaySoundMem(hSBGM, DxLibDLL.DX.DX_PLAYTYPE_LOOP)
    End Sub

    Public Sub GameMain()


        ' vFade is nonzero during a fade; VanishModule sets it to 255 when the player's explosion
        ' ends. Brightness drops by 1 each frame, so a full fade lasts 255 frames. When it reaches
        ' 0, a missing oGirl leads to game over and a set boss flag leads to stage clear.
        If (vFade > 0) Then
            DxLibDLL.DX.SetDrawBright(vFade, vFade, vFade)
            vFade -= 1
            If (vFade <= 0) Then
                'フェードアウト終了
                If (oGirl Is Nothing) Then
                    'ゲームオーバー
                    vGameOverCnt = 0
                    Func = FUNC_GAMEOVER
                ElseIf (vBossFlag = 1) Then
                    'クリア
                    DxLibDLL.DX.StopSoundMem(hSBoss)
                    DxLibDLL.DX.PlaySoundMem(hSClear, DxLibDLL.DX.DX_PLAYTYPE_LOOP)
                    vGameOverCnt = 0
                    Func = FUNC_CLEAR


                End If
            End If
        End If

        ' Each *Main call both moves and draws, so the call order is the paint order: background,
        ' boss HP, bomb, enemies, player, shots, items, bullets.
        DrawBack()

        If (vBossFlag = 1) Then
            DrawBossHP()
        End If

        BombMain()
        EnemyMain()
        GirlMain()
        ShotMain()
        ItemMain()
        BalletMain()


        ' Runs after every move, so hits use this frame's positions; objects removed here have
        ' already been drawn this frame.
        HitCheckMain()

        ' Explosions are drawn last, on top of everything else.
        VanishMain()

    End Sub

    Public Sub StageClear()


        vBossFlag = 0
        ' The play fade ended at brightness 1, so full brightness has to be restored before this
        ' screen is drawn.
        SetDrawBright(255, 255, 255)

        Dim keyState As Integer

        DrawGraph(SCREEN_X, SCREEN_Y, hClear, 0)

        ' The screen advances on its own after 1980 frames.
        vGameOverCnt += 1
        keyState = DxLibDLL.DX.GetJoypadInputState(DxLibDLL.DX.DX_INPUT_PAD1)
        ' Any of the three configured buttons or PAD_INPUT_10 also advances the screen.
        If (vGameOverCnt > 1980) Or _
            ((keyState And oConfig.ChangeButton) <> 0) Or _
            ((keyState And oConfig.BombButton) <> 0) Or _
            ((keyState And oConfig.MagicButton) <> 0) Or _
            ((keyState And DxLibDLL.DX.PAD_INPUT_10) <> 0) Then
            DxLibDLL.DX.StopSoundMem(hSClear)
            DxLibDLL.DX.PlaySoundMem(hSBGM, DxLibDLL.DX.DX_PLAYTYPE_LOOP)
            ' ObjectClear does not touch oGirl, so the same Girl object and the Score carry into
            ' the next stage.
            ObjectClear()
            ' 20 points is one full rank level, and RankPoint adds up to 4; a stage with no damage
            ' and no bomb gives RankUp(24), which is one level with 4 points left over.
            RankUp(20 + RankPoint())
            ClearStageInfo()
            ' Runs after ClearStageInfo, which resets only counters and not the stage number.
            vStage += 1
            ' After stage 5 the game wraps to stage 1 of loop 2, and the rank is set to level 5
            ' with 0 points.
            If (vStage > 5) Then
                vStage = 1
                vLoop = 2
                vRankLev = 5
                vRankPnt = 0
            End If
            ' Goes straight to FUNC_MAIN and skips PlayInit, so the player's state is kept.
            Func = FUNC_MAIN
        End If


    End Sub

    Public Sub GameOver()
        SetDrawBright(255, 255, 255)

        DxLibDLL.DX.DrawGraph(SCREEN_X, SCREEN_Y, hGameOver, 0)

        vGameOverCnt += 1
        ' Shows the game over screen for 180 frames.
        If (vGameOverCnt > 180) Then
            ' Both tracks are stopped because the fade could have ended while either one was
            ' playing.
            DxLibDLL.DX.StopSoundMem(hSBGM)
            DxLibDLL.DX.StopSoundMem(hSBoss)
            DxLibDLL.DX.PlaySoundMem(hSTitle, DxLibDLL.DX.DX_PLAYTYPE_LOOP)
            Func = FUNC_TITLE
        End If

    End Sub

    Public Function CheckQuit() As Integer
        ' ProcessMessage returns -1 when the window has closed or the message loop fails.
        If (DxLibDLL.DX.ProcessMessage() = -1 Or _
            DxLibDLL.DX.CheckHitKey(DxLibDLL.DX.KEY_INPUT_ESCAPE) = 1) Then
            CheckQuit = DTRUE
        Else
            CheckQuit = DFALSE
        End If
    End Function

    ''' <summary>
    ''' Each pool is emptied up to its MAX - 1.
    ''' </summary>
    Public Sub ObjectClear()
        Dim i As Integer

        For i = 0 To SHOTS_MAX - 1
            oShot(i) = Nothing
        Next

        For i = 0 To ENEMIES_MAX - 1
            oEnemy(i) = Nothing
        Next

        For i = 0 To BALLETS_MAX - 1
            oBallet(i) = Nothing
        Next

        For i = 0 To VANISH_MAX - 1
            oVanish(i) = Nothing
        Next

        ' Clearing this means an unfinished player explosion cannot set vFade during the next
        ' play.
        oGirlVanish = Nothing

        For i = 0 To ITEMS_MAX - 1
            oItem(i) = Nothing
        Next

        oBomb = Nothing

    End Sub

    Public Sub RankUp(pPts As Integer)

        vRankPnt += pPts

        If (pPts > 0) Then
            ' Every 20 points becomes one level; for example, level 3 with 15 points plus 30 gives
            ' 45, which becomes level 4 with 25 and then level 5 with 5.
            While (vRankPnt >= 20)
                vRankLev += 1
                ' The level is capped at 9, but the points are still reduced by 20.
                If (vRankLev > 9) Then
                    vRankLev = 9
                End If
                vRankPnt -= 20
            End While
        Else
            ' A negative total borrows one level, only once per call; for example, 5 points minus
            ' 30 gives -25, which becomes -5 with one level lost.
            If (vRankPnt < 0) Then
                vRankPnt = 20 + vRankPnt
                vRankLev -= 1
                Dim floorLev As Integer
                ' The floor is one below the stage's position in the run, never below 0: loop 1
                ' stage 3 gives 1, and loop 2 stage 1 gives 4.
                floorLev = (vLoop - 1) * 5 + (vStage - 1)
                floorLev -= 1
                If (floorLev < 0) Then
                    floorLev = 0
                End If
                If (vRankLev < floorLev) Then
                    vRankLev = floorLev
                End If
            End If
        End If
    End Sub

    Public Function RankPoint() As Integer
        Dim ret As Integer = 0

        ' The result is 0 to 4: 2 for a stage without damage and 2 for a stage without bombs.
        If (vNonDamage = 1) Then
            ret += 2
        End If
        If (vUseBomb = 0) Then
            ret += 2
        End If

        RankPoint = ret

    End Function

    Public Sub ClearStageInfo()
        ' A stage starts eligible for both RankPoint bonuses.
        vNonDamage = 1
        vChargeUse = 0
        vDropJuel = 0
        vGetJuel = 0
        ' Zeroing vScroll restarts both the stage progress and the background offset.
        vScroll = 0
        vUseBomb = 0
    End Sub

End Module
