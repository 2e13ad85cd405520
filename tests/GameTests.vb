<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts play as the title's Space does, with the art loaded once from the output folder's m\.
''' </summary>
Friend Module Play
    Private fLoaded As Boolean

    ''' <summary>
    ''' The current directory is set on every call, before anything is loaded, so the loading reads
    ''' from the test output folder; fLoaded keeps ImageLoad and GameInit to the first Start of the
    ''' run, and later Starts reuse the same handles.
    ''' </summary>
    Sub Start()
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        If Not fLoaded Then
            ImageLoad()
            GameInit()
            fLoaded = True
        End If
        ' The button bits 16, 32 and 64 are the defaults that FirstStartHoldsTheDefaults expects,
        ' so the play tests use fixed buttons and read no ini file.
        oConfig = New Config With {.ChangeButton = 16, .BombButton = 32, .MagicButton = 64}
        vFade = 0
        Func = FUNC_MAIN
        PlayInit()
    End Sub

    Function Count(Of T)(pObjs() As T) As Integer
        ' Counts the filled slots of an object array, for example 3 when only three slots of oShot
        ' hold shots.
        Return pObjs.Where(Function(o) o IsNot Nothing).Count()
    End Function
End Module

Public Class StartAndConfigTests
    Private ReadOnly fIni As String = Application.StartupPath & "\" & "yuusyano.ini"

    <Fact>
    Sub FirstStartHoldsTheDefaults()
        ' Form1 finds no ini after this delete, so the values asserted below are the ones it uses
        ' when the file is missing.
        IO.File.Delete(fIni)
        Using f As New Form1()
            f.Show()
        End Using
        Assert.Equal({0, 0, 0, 16, 32, 64}, {oConfig.ShowFPS, oConfig.AutoBomb, oConfig.ShowHit, oConfig.ChangeButton, oConfig.BombButton, oConfig.MagicButton})
    End Sub

    <Fact>
    Sub ConfigOkIsSavedAndReadOnTheNextStartButCancelIsNot()
        IO.File.Delete(fIni)
        Using f As New Form1()
            f.Show()
        End Using
        Using c As New frmConfig()
            c.Show()
            c.chkShowFPS.Checked = True
            ' Cancel must leave both the live setting and the disk untouched: ShowFPS stays 0 and
            ' FileExists gives 0, while after OK it gives -1.
            c.btnCancel.PerformClick()
        End Using
        Assert.Equal(0, oConfig.ShowFPS)
        Assert.Equal(0, FileExists("yuusyano.ini"))

        Using c As New frmConfig()
            c.Show()
            c.chkShowFPS.Checked = True
            c.chkShowHit.Checked = True
            ' Combo indexes 1, 2 and 3 come back as 32, 64 and 128, so each step up the list
            ' doubles the pad bit, starting from 16 at index 0.
            c.cboChange.SelectedIndex = 1
            c.cboBomb.SelectedIndex = 2
            c.cboBurst.SelectedIndex = 3
            c.btnOK.PerformClick()
        End Using
        ' Once oConfig is cleared, the values asserted below can only come from the file that the
        ' next Form1 reads.
        oConfig = Nothing
        Assert.Equal(-1, FileExists("yuusyano.ini"))
        Using f As New Form1()
            f.Show()
        End Using
        ' The file is removed before the assertion, so a failing assert does not leave its
        ' settings behind for later tests.
        IO.File.Delete(fIni)
        Assert.Equal({1, 0, 1, 32, 64, 128}, {oConfig.ShowFPS, oConfig.AutoBomb, oConfig.ShowHit, oConfig.ChangeButton, oConfig.BombButton, oConfig.MagicButton})
    End Sub
End Class

Public Class PlayTests

    <Fact>
    Sub EveryGraphAndSoundIsFound()
        Play.Start()
        ' -1 is the handle for a failed load of a graph or a sound, so any art or sound that was
        ' not found shows up in this list.
        Dim aHandles = hBack.Concat(hShot).Concat(hEnemy).Concat(hVanish).Concat(hItem).Concat({hGirl, hBallet, hHP, hBombG, hTitle,
            hRENVETIX, hClear, hGameOver, hBombEffect, hSTitle, hSBGM, hSBoss, hSClear, hSShot, hSLaser, hSJuel, hSPow, hSBangS,
            hSBangB, hSBombQ, hSBombB, hSDamage, hSDown, hSCharge})
        Assert.DoesNotContain(-1, aHandles)
        Assert.Equal(32, CInt(oGirl.Width))
    End Sub

    <Fact>
    Sub PlayScrollsAndTheHeroineFiresOnHerOwnAndAShotStopsOnlyOnTheEnemyItOverlaps()
        Play.Start()
        ' Fifteen frames are expected to move the scroll by one each, to 15, and to leave 3 shots,
        ' although no key is held.
        For i = 1 To 15
            GameMain()
        Next
        Assert.Equal(15, vScroll)
        Assert.Equal(3, Count(oShot))

        ObjectClear()
        oEnemy(0) = New Enemy(3, 300, 100)
        ' Both shots take angle 270 and start at y 120; only the one at x 350 overlaps the kind 3
        ' enemy at 300, 100, so only oShot(0) is freed.
        oShot(0) = New Shot(SHOT_NORMAL, 350, 120, 270)
        oShot(1) = New Shot(SHOT_NORMAL, 270, 120, 270)
        HitCheckShotToEnemy()
        Assert.Null(oShot(0))
        Assert.NotNull(oShot(1))
    End Sub

    <Fact>
    Sub ProgressPassesOneStripAndBringsMidBossBossAndClear()
        Play.Start()
        ' Each DrawBack call moves the scroll by one, so 2999 becomes 3000, where EnemyEntry is
        ' expected to bring a midboss; later 7499 becomes 7500 and brings the main boss.
        vScroll = 2999
        DrawBack()
        Assert.Equal(3000, vScroll)
        EnemyEntry()
        Assert.Contains(oEnemy, Function(e) e IsNot Nothing AndAlso e.EnemyClass = EnemyClassEnum.Midboss)

        ObjectClear()
        vScroll = 7499
        DrawBack()
        EnemyEntry()
        Assert.Equal(1, vBossFlag)
        Assert.Equal(EnemyClassEnum.Mainboss, CType(oEnemy(vBossID).EnemyClass, EnemyClassEnum))
        oEnemy(vBossID + 1) = New Enemy(0, 300, 100)
        ' Killing an ordinary enemy while the boss lives must not start the fade; the boss then
        ' takes 300 damage, and 255 frames of GameMain must reach FUNC_CLEAR.
        DamageEnemy(vBossID + 1, 2, 0)
        Assert.Equal(0, vFade)
        DamageEnemy(vBossID, 300, 0)
        For i = 1 To 255
            GameMain()
        Next
        Assert.Equal(FUNC_CLEAR, Func)
    End Sub

    <Fact>
    Sub EveryEnemyOfAGroundWaveStartsInsideTheField()
        Play.Start()
        ' Ten wave entries at scroll 400 must leave 30 enemies after one EnemyMove: three per
        ' entry, and the first move frees none of them.
        vScroll = 400
        For i = 1 To 10
            EnemyEntry_GroundZako()
        Next
        EnemyMove()
        Assert.Equal(30, Count(oEnemy))
    End Sub

    <Fact>
    Sub StageClearGoesToTheNextStageAndAfterFiveToLoopTwo()
        Play.Start()
        Func = FUNC_CLEAR
        ' StageClear runs until Func leaves FUNC_CLEAR; clearing stage 1 gives stage 2 at rank
        ' level 1 with 4 points, and clearing stage 5 gives stage 1 of loop 2 at rank level 5.
        While Func = FUNC_CLEAR
            StageClear()
        End While
        Assert.Equal({2, 1, 1, 4}, {vStage, vLoop, vRankLev, vRankPnt})

        vStage = 5
        Func = FUNC_CLEAR
        StageClear()
        Assert.Equal({FUNC_MAIN, 1, 2, 5}, {Func, vStage, vLoop, vRankLev})
    End Sub

    <Fact>
    Sub RankRollsOverCapsAndBorrowsDownToTheStageFloor()
        ' By the expected values a level holds 20 points: 15 + 30 = 45 is two levels up with 5
        ' left, level 9 does not rise on 40 more, and 3 - 5 = -2 borrows 20 to give 18 while the
        ' level stays 1.
        vRankLev = 2 : vRankPnt = 15
        RankUp(30)
        Assert.Equal({4, 5}, {vRankLev, vRankPnt})
        vRankLev = 9
        RankUp(40)
        Assert.Equal(9, vRankLev)
        vLoop = 1 : vStage = 3 : vRankLev = 1 : vRankPnt = 3
        RankUp(-5)
        Assert.Equal({1, 18}, {vRankLev, vRankPnt})
    End Sub

    <Fact>
    Sub KillsScoreGiveMpAndDropTheItemOfTheirCount()
        Play.Start()
        ' vDropCnt picks the drop: 120 gives HP, 80 a bomb, 40 power and 1 a small score item; the
        ' four kind 0 kills then total 40 score and 40 MP, 10 of each per kill.
        Dim aCases = {(120, ITEM_HP), (80, ITEM_BOMB), (40, ITEM_POW), (1, ITEM_SCORES)}
        For Each c In aCases
            ObjectClear()
            vDropCnt = c.Item1
            oEnemy(0) = New Enemy(0, 300, 100)
            DamageEnemy(0, 2, 0)
            Assert.Null(oEnemy(0))
            Assert.Equal(c.Item2, CInt(oItem(0).Kind))
        Next
        Assert.Equal(40L, oScore.Score)
        Assert.Equal(40, CInt(oGirl.MP))

        ObjectClear()
        ' A kind 3 enemy drops the large score item, and the score rising from 40 to 90 puts its
        ' kill at 50.
        oEnemy(0) = New Enemy(3, 300, 100)
        DamageEnemy(0, 30, 0)
        Assert.Equal(ITEM_SCOREL, CInt(oItem(0).Kind))
        Assert.Equal(90L, oScore.Score)
    End Sub
End Class

Public Class BalletAndBombTests

    <Fact>
    Sub BulletsFlyByDegreesRadiansOrAtTheHeroine()
        Play.Start()
        ' The heroine's centre is 336, 446.
        Dim aCases = {(AIM_ANGLE, 90.0, 300.0, 300.0, 103.0), (AIM_RADIAN, Math.PI, 300.0, 297.0, 100.0), (AIM_AIMING, 0.0, 336.0, 336.0, 103.0)}
        ' Every move is 3 long: 90 degrees goes down from 300, 100 to 300, 103, pi radians goes
        ' left to 297, 100, and aiming from x 336, straight above the heroine's centre, goes down
        ' to 336, 103.
        For Each c In aCases
            Dim b As New Ballet(c.Item3, 100, c.Item1, c.Item2)
            b.BalletMove()
            Assert.Equal(c.Item4, CDbl(b.X), 3)
            Assert.Equal(c.Item5, CDbl(b.Y), 3)
        Next
    End Sub

    <Fact>
    Sub BulletThatLeavesTheFieldIsFreed()
        Play.Start()
        ' At 270 degrees the bullet rises 3 per move, so y goes 5, 2, -1; the second BalletMain
        ' frees the slot, and BalletID is expected to hand out slot 0 again.
        oBallet(0) = New Ballet(300, 5, AIM_ANGLE, 270)
        BalletMain()
        BalletMain()
        Assert.Null(oBallet(0))
        Assert.Equal(0, BalletID())
    End Sub

    <Fact>
    Sub BulletHitCostsOneHpAndTheLastOneEndsInGameOverThenTitle()
        Play.Start()
        ' The aimed bullet from 334, 300 closes on the centre at 336, 446; within 60 frames it
        ' must hit, be freed and cost one of the heroine's 3 HP.
        oBallet(0) = New Ballet(334, 300, AIM_AIMING, 0)
        For i = 1 To 60
            BalletMain()
            HitCheckBalletToGirl()
        Next
        Assert.Null(oBallet(0))
        Assert.Equal(2, CInt(oGirl.HP))
        Assert.Equal(1, oGirl.Invinsible)

        ' With HP down to 1 and invincibility cleared, a bullet started at 334, 440, next to the
        ' centre, takes the last HP, and oGirl becomes Nothing.
        oGirl.GainHP(-1)
        oGirl.SetInvinsible(0)
        oBallet(0) = New Ballet(334, 440, AIM_AIMING, 0)
        HitCheckBalletToGirl()
        Assert.Null(oGirl)
        Dim iFrames As Integer = 0
        ' The 400-frame cap ends the loop if Func never leaves FUNC_MAIN, so the test fails on the
        ' assertion instead of hanging; after that, 181 GameOver calls must bring the title.
        While Func = FUNC_MAIN And iFrames < 400
            GameMain()
            iFrames += 1
        End While
        Assert.Equal(FUNC_GAMEOVER, Func)
        For i = 1 To 181
            GameOver()
        Next
        Assert.Equal(FUNC_TITLE, Func)
    End Sub

    <Fact>
    Sub QuickBombSpendsOneKillsWithoutMpAndEndsSoTheNextCanStart()
        Play.Start()
        oEnemy(0) = New Enemy(0, 300, 100)
        oEnemy(1) = New Enemy(3, 300, 200)
        ' The second AutoBomb comes while the first bomb is still live, and Bomb ending at 2 (from
        ' 3 at the start) means it spent nothing.
        oGirl.AutoBomb()
        oGirl.AutoBomb()
        Assert.Equal(2, CInt(oGirl.Bomb))
        Assert.Equal(1, oGirl.Invinsible)
        Dim iFrames As Integer = 0
        While oBomb IsNot Nothing
            BombMain()
            iFrames += 1
        End While
        ' A quick bomb ends after exactly 60 BombMain calls; at 1 damage a frame it kills both
        ' enemies for 10 + 50 score and, being a bomb, pays no MP, and once oBomb is cleared
        ' AutoBomb can start a new bomb.
        Assert.Equal(60, iFrames)
        Assert.Equal(0, Count(oEnemy))
        Assert.Equal(60L, oScore.Score)
        Assert.Equal(0, CInt(oGirl.MP))
        oGirl.AutoBomb()
        Assert.NotNull(oBomb)
    End Sub

    <Fact>
    Sub BurstHitsHarderThanTheQuickBomb()
        Play.Start()
        oEnemy(0) = New Enemy(3, 300, 200)
        oBomb = New Bomb(BOMB_CHARGE)
        ' Ten frames at 3 damage make 30, the damage that kills a kind 3 enemy in the drop test.
        For i = 1 To 10
            BombMain()
        Next
        Assert.Null(oEnemy(0))
    End Sub

    <Fact>
    Sub WithAutoBombAHitSpendsABombInsteadOfHp()
        Play.Start()
        ' With AutoBomb on, the hit must leave HP at 3 and Bomb at 2 and must start a bomb.
        oConfig.AutoBomb = 1
        oBallet(0) = New Ballet(334, 440, AIM_AIMING, 0)
        HitCheckBalletToGirl()
        Assert.Equal({3, 2}, {CInt(oGirl.HP), CInt(oGirl.Bomb)})
        Assert.NotNull(oBomb)
    End Sub
End Class
