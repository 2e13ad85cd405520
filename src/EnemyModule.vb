' Spawns, moves, draws and damages the enemies held in the shared oEnemy array. EnemyMain runs in
' a fixed order: spawn checks keyed on the scroll counter vScroll, then movement, which frees the
' slots of enemies that report Out, then drawing. Every spawn asks EnemyID for a slot and skips
' the enemy when it gets -1. DamageEnemy takes a slot index, and on a kill it awards score and MP,
' spawns a vanish effect, starts the stage-clear fade for the boss and frees the slot.
Imports DxLibDLL.DX
Imports System.Math

''' <summary>
''' 敵制御モジュール
''' </summary>
Module EnemyModule
    ''' <summary>
    ''' Enemy制御メイン
    ''' </summary>
    Public Sub EnemyMain()
        ' Spawning comes before moving, so a new enemy gets its first SetMove in the same frame it
        ' appears.
        Call EnemyEntry()
        Call EnemyMove()
        Call EnemyDraw()
    End Sub

    ''' <summary>
    ''' Enemy登場処理
    ''' </summary>
    Public Sub EnemyEntry()
        Call EnemyEntry_AirZako()
        Call EnemyEntry_BigZako()
        Call EnemyEntry_GroundZako()
        Call EnemyEntry_MiddleBoss()
        Call EnemyEntry_Boss()
    End Sub

    ''' <summary>
    ''' 雑魚(空中・小)登場処理
    ''' </summary>
    Public Sub EnemyEntry_AirZako()
        Dim pKind As Integer
        Dim pX, pY As Double
        Dim i, n As Integer

        ' The kind is drawn once per call, so both enemies of a wave share it.
        pKind = Rand(2)
        ' This fires when vScroll is a positive multiple of 80 up to 6800 (80, 160 … 6800, which
        ' is 85 waves of two). It needs vScroll to land on each exact value.
        If vScroll > 0 And vScroll Mod 80 = 0 And vScroll <= 6800 Then
            For i = 0 To 1
                pX = SCREEN_X + Rand(288)
                pY = SCREEN_Y
                n = EnemyID()
                ' EnemyID gives -1 when it has no slot, and the enemy is then dropped, not queued.
                If n <> -1 Then oEnemy(n) = New Enemy(pKind, pX, pY)
            Next
        End If
    End Sub

    ''' <summary>
    ''' 雑魚(空中・大)登場処理
    ''' </summary>
    Public Sub EnemyEntry_BigZako()
        Dim pKind As Integer
        Dim pX, pY As Double
        Dim n As Integer
        ' Every 240 scroll units up to 6800 (240 … 6720, which is 28 spawns), one large enemy of
        ' kind 3 plus Rand(1) appears.
        If vScroll > 0 And vScroll Mod 240 = 0 And vScroll <= 6800 Then
            pKind = 3 + Rand(1)
            pX = SCREEN_X + Rand(256)
            pY = SCREEN_Y
            n = EnemyID()
            If n <> -1 Then oEnemy(n) = New Enemy(pKind, pX, pY)
        End If
    End Sub

    ''' <summary>
    ''' 雑魚(地上)登場処理
    ''' </summary>
    Public Sub EnemyEntry_GroundZako()
        Dim pKind As Integer
        Dim pX, pY As Double
        Dim i, n As Integer
        ' Every 400 units up to 6800 (17 waves), three ground enemies appear, each with its own
        ' kind.
        If vScroll > 0 And vScroll Mod 400 = 0 And vScroll <= 6800 Then
            For i = 0 To 2
                pKind = 5 + Rand(2)
                ' Kind 5 gets a random X at SCREEN_Y. Kind 6 sits at X SCREEN_X and kind 7 at X
                ' 448, both with a random Y offset from SCREEN_Y.
                Select Case pKind
                    Case 5
                        pX = SCREEN_X + Rand(288)
                        pY = SCREEN_Y
                    Case 6
                        pX = SCREEN_X
                        pY = SCREEN_Y + Rand(160)
                    Case 7
                        pX = 448
                        pY = SCREEN_Y + Rand(160)
                End Select
                n = EnemyID()
                If n <> -1 Then oEnemy(n) = New Enemy(pKind, pX, pY)
            Next
        End If
    End Sub

    ''' <summary>
    ''' 中ボス登場処理
    ''' </summary>
    Public Sub EnemyEntry_MiddleBoss()
        Dim pKind As Integer
        Dim pX, pY As Double
        Dim n As Integer
        If vScroll = 3000 Then
            ' Mod binds tighter than +, so this is 8 + (vStage Mod 2): an even stage gives kind 8
            ' and an odd one kind 9.
            pKind = 8 + vStage Mod 2
            pX = SCREEN_X + Rand(120)
            pY = SCREEN_Y
            n = EnemyID()
            If n <> -1 Then oEnemy(n) = New Enemy(pKind, pX, pY)
        End If
    End Sub

    ''' <summary>
    ''' ボス登場処理
    ''' </summary>
    Public Sub EnemyEntry_Boss()
        Dim pKind As Integer
        Dim pX, pY As Double
        Dim n As Integer
        ' vBossFlag keeps the boss from spawning again while vScroll stays at 7500 across frames.
        ' It is set only once a slot was obtained.
        If vBossFlag <> 1 AndAlso vScroll = 7500 Then
            StopSoundMem(hSBGM)
            PlaySoundMem(hSBoss, DX_PLAYTYPE_LOOP)

            ' The boss kind is 9 plus vStage, and its Y is fixed at 90 rather than SCREEN_Y.
            pKind = 9 + vStage
            pX = SCREEN_X + Rand(120)
            pY = 90
            n = EnemyID()
            If n <> -1 Then
                oEnemy(n) = New Enemy(pKind, pX, pY)
                ' vBossID records the slot so DamageEnemy can tell when the boss dies.
                vBossID = n
                vBossFlag = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enemy登場処理(テストバージョン)
    ''' </summary>
    Public Sub EnemyEntry_Test()
        ' This places one kind-14 enemy in slot 0 and marks it as the boss, so killing it starts
        ' the stage-clear fade.
        If oEnemy(0) Is Nothing Then
            oEnemy(0) = New Enemy(14, 220, 40)
            vBossID = 0
            vBossFlag = 1
        End If
    End Sub
    ''' <summary>
    ''' Enemy移動処理
    ''' </summary>
    Public Sub EnemyMove()
        Dim i As Integer
        For i = 0 To ENEMIES_MAX - 1
            If Not oEnemy(i) Is Nothing Then
                Call oEnemy(i).SetMove()
                ' An enemy that reports Out after moving is dropped at once, which frees its slot
                ' for EnemyID and keeps it out of this frame's draw.
                If oEnemy(i).Out = DTRUE Then oEnemy(i) = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enemy描画
    ''' </summary>
    Public Sub EnemyDraw()
        Dim i As Integer
        ' Ground enemies are drawn in a first pass, so air enemies drawn afterwards appear on top of
        ' them.
        For i = 0 To ENEMIES_MAX - 1
            If Not oEnemy(i) Is Nothing Then
                If oEnemy(i).Kind = KIND_GROUND Then
                    Call oEnemy(i).Draw()
                End If
            End If
        Next
        ' Enemies whose Kind is neither KIND_GROUND nor KIND_AIR are never drawn.
        For i = 0 To ENEMIES_MAX - 1
            If Not oEnemy(i) Is Nothing Then
                If oEnemy(i).Kind = KIND_AIR Then
                    Call oEnemy(i).Draw()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 敵ダメージ処理
    ''' </summary>
    ''' <param name="pId">敵ID</param>
    ''' <param name="pDam">ダメージ量</param>
    Public Sub DamageEnemy(pId As Integer, pDam As Integer, pBom As Integer)
        Dim n As Integer
        Dim pX, pY As Double
        Dim pType As Integer

        ' pId must index a live enemy, since the slot is read both before and after Damage.
        Call oEnemy(pId).Damage(pDam)
        ' Kill = 1 marks a death; otherwise nothing more happens here.
        If oEnemy(pId).Kill = 1 Then
            'Enemy死亡
            Select Case oEnemy(pId).EnemyClass
                ' Kills score 10, 50, 250 and 1000 by class, and the two boss classes use the
                ' large explosion sound.
                Case CLASS_ZAKO '雑魚:貧
                    PlaySoundMem(hSBangS, DX_PLAYTYPE_BACK)
                    oScore.GainScore(10)
                Case CLASS_MIDZAKO '雑魚:富
                    PlaySoundMem(hSBangS, DX_PLAYTYPE_BACK)
                    oScore.GainScore(50)
                Case CLASS_MIDBOSS '中ボス
                    PlaySoundMem(hSBangB, DX_PLAYTYPE_BACK)
                    oScore.GainScore(250)
                Case CLASS_MAINBOSS 'ボス
                    PlaySoundMem(hSBangB, DX_PLAYTYPE_BACK)
                    oScore.GainScore(1000)
            End Select

            '消滅の生成
            n = VanishID()
            Select Case oEnemy(pId).EnemyClass
                Case CLASS_ZAKO
                    pType = VANISH_SMALL
                Case CLASS_MIDZAKO
                    pType = VANISH_MIDDLE
                Case CLASS_MIDBOSS
                    pType = VANISH_LARGE
                Case CLASS_MAINBOSS
                    pType = VANISH_LARGE
            End Select
            If n <> -1 Then
                ' The effect is centred on the enemy, so X 100 with Width 32 gives 116.
                pX = oEnemy(pId).X + oEnemy(pId).Width / 2
                pY = oEnemy(pId).Y + oEnemy(pId).Height / 2
                oVanish(n) = New Vanishing(CInt(pX), CInt(pY), pType)
            End If

            ' Kills made with pBom nonzero give no MP, and a main-boss kill gives none in any
            ' case.
            If pBom = 0 AndAlso Not oGirl Is Nothing Then
                'MP増加
                Select Case oEnemy(pId).EnemyClass
                    Case CLASS_ZAKO
                        oGirl.GainMP(10)
                    Case CLASS_MIDZAKO
                        oGirl.GainMP(50)
                    Case CLASS_MIDBOSS
                        oGirl.GainMP(100)
                End Select
            End If

            ' When the recorded boss dies, setting vFade to 255 starts the stage-clear step.
            If vBossFlag = 1 AndAlso pId = vBossID Then
                'ステージクリア
                vFade = 255
            End If

            ' Clearing the slot must come last, because every step above reads this enemy.
            oEnemy(pId) = Nothing
        End If
    End Sub
End Module
