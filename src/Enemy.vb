' Runs one enemy from spawn to death. Its type index, fixed in the constructor, sets its image,
' air or ground kind, hit points, phase timings and whether it may shoot. Each SetMove call first
' decides from the counter vTime whether to Fire, then lets a per-type routine set fVX and fVY,
' applies them through Move and advances vTime. Firing and drops read shared globals such as
' vRankLev, oGirl and vDropCnt, and place new objects into oBallet and oItem slots returned by
' BalletID and ItemID. Damage lowers fHP and, at zero, raises the Kill flag and spawns a drop.
Imports DxLibDLL

Public Class Enemy
    Inherits Sprite

    '****************************************************************
    '*  変数宣言                                                       *
    '****************************************************************
    Private fEnemyType As Integer
    Private fKind As Integer
    Private fHP As Integer
    Private fKill As Integer
    ''' <summary>
    ''' Set to 1 to let SetMove call Fire. It is set only in the constructor.
    ''' </summary>
    Private fCanShot As Integer
    ''' <summary>
    ''' Velocity passed to Move on every SetMove call. The air and boss routines change it only at
    ''' phase boundaries, while the ground routines set it again on every call.
    ''' </summary>
    Private fVX As Double
    Private fVY As Double
    ''' <summary>
    ''' Counts SetMove calls since spawn. Every movement phase and firing schedule is keyed to it.
    ''' </summary>
    Private vTime As Integer
    ''' <summary>
    ''' Length of the entry phase. Types 5 to 7 and 10 upward are not covered by the constructor's
    ''' Select Case, so for them it stays at 0.
    ''' </summary>
    Private vMoveTime As Integer
    Private vStayTime As Integer
    Private vTurn As Integer
    ''' <summary>
    ''' Position within the current 32-shot ring of Fire_Sub6 or FireSub_Last02. The two share this
    ''' field because no single type calls both.
    ''' </summary>
    Private vAngleCnt As Integer

    '****************************************************************
    '*  配列宣言                                                        *
    '****************************************************************
    Private aRapid() As Integer = {70, 65, 60, 55, 50, 45, 40, 35, 30, 25}
    ''' <summary>
    ''' Shot interval for boss type 10. Types 12 to 14 use half of this value for their extra burst.
    ''' </summary>
    Private aBossRapid() As Integer = {45, 40, 40, 40, 35, 35, 35, 30, 30, 30}
    ''' <summary>
    ''' Bound passed to DX.GetRand for types 0 to 2. A shot is granted only on a zero roll, so the
    ''' smaller bounds at higher ranks give more shooters.
    ''' </summary>
    Private aCanShot() As Integer = {5, 4, 4, 4, 3, 3, 3, 2, 2, 1}

    '****************************************************************
    '*  定数宣言                                                        *
    '****************************************************************
    Private Const PI As Double = 3.14 ''円周率
    Private Const PI2 As Double = 6.28 ''円周率の２倍

    '****************************************************************
    '*  コンストラクタ                                                 *
    '****************************************************************
    Public Sub New(pEnemyType As Integer, pX As Double, pY As Double)

        fEnemyType = pEnemyType ''敵の種類をセット

        If fEnemyType >= 6 And fEnemyType <= 7 Then ''7,8：別々の敵にも関わらず、同じものを使用
            Me.Handle = hEnemy(6)
        ElseIf fEnemyType >= 8 Then ''９以降：元々８なので、ズレる
            ' Types from 8 upward read the entry one below their type, so type 10 draws hEnemy(9).
            Me.Handle = hEnemy(fEnemyType - 1)
        Else
            Me.Handle = hEnemy(fEnemyType)
        End If

        ' Kind is KIND_GROUND only for types 5–7.
        If fEnemyType < 5 Or fEnemyType >= 8 Then ''空中か地上かをセット
            fKind = KIND_AIR
        Else
            fKind = KIND_GROUND
        End If

        ' HP tiers: 2 for the small air and ground types, 30 for types 3 and 4, 60 for types 8 and
        ' 9, and 300 for every boss from type 10.
        If fEnemyType < 3 Or (fEnemyType >= 5 And fEnemyType <= 7) Then  ''ＨＰをセット
            fHP = 2
        ElseIf fEnemyType >= 3 And fEnemyType <= 4 Then ''ＨＰをセット
            fHP = 30
        ElseIf fEnemyType = 8 Or fEnemyType = 9 Then ''ＨＰをセット
            fHP = 60
        ElseIf fEnemyType >= 10 Then ''ＨＰをセット
            fHP = 300
        End If

        Me.X = pX ''敵の座標をセット
        Me.Y = pY

        ' Ground types and bosses keep vMoveTime at 0. Their movement routines never read it.
        Select Case fEnemyType ''移動時間をセット
            Case 0 To 2
                vMoveTime = 30
            Case 3 To 4
                vMoveTime = 80
            Case 8
                vMoveTime = 80
            Case 9
                vMoveTime = 60
        End Select

        If fEnemyType = 2 Then ''停止時間をセット
            vStayTime = 50
        Else
            vStayTime = 150
        End If

        If fEnemyType >= 10 Then ''Reviseをセット
            Me.Revise = 1
        Else
            Me.Revise = 0
        End If

        ' Only types 0 to 2 can spawn unable to shoot. Every other branch sets 1.
        fCanShot = 0 ''fCanShotをセット
        If fEnemyType < 3 Then
            If DX.GetRand(aCanShot(vRankLev)) = 0 Then
                fCanShot = 1
            Else
                fCanShot = 0
            End If
        ElseIf fEnemyType >= 5 And fEnemyType <= 7 Then
            fCanShot = 1
        Else
            fCanShot = 1
        End If

        vTime = 0 ''timeを初期化
        fKill = 0 ''fKillを初期化

    End Sub

    '****************************************************************
    '*  移動させる                                                    *
    '****************************************************************
    Public Sub SetMove()

        ' The check runs before movement and before vTime is incremented, so the schedules below
        ' see the value from the previous call.
        If fCanShot = 1 Then
            Select Case fEnemyType
                Case 0 To 3, 5 To 7, 8
                    ' Example at rank 0 for a type 3 enemy: it fires whenever vTime is a multiple
                    ' of 70. Fire then applies its own Y limit of 240.
                    If vTime > 0 And vTime Mod aRapid(vRankLev) = 0 AndAlso Y <= 320 Then Fire()
                Case 4, 9
                    ' For type 4, vMoveTime is 80 and vStayTime is 150, so shots come at vTime
                    ' 100, 120 and so on up to 220, all inside the hold phase. Type 9 fires from
                    ' 80 to 200.
                    If vTime > vMoveTime And vTime <= vMoveTime + vStayTime And vTime Mod 20 = 0 AndAlso Y <= 320 Then Fire()
                Case 10
                    If vTime > 0 And vTime Mod aBossRapid(vRankLev) = 0 Then Fire()
                Case 11, 12, 13, 14
                    ' These bosses call Fire every fifth frame, including vTime 0. Each case in
                    ' Fire then decides which pattern to emit.
                    If vTime Mod 5 = 0 Then Fire()
            End Select
        End If

        ' The type ranges do not overlap, so exactly one of the three dispatches runs for any type
        ' from 0 upward.
        If fEnemyType <= 7 Then SetMove_Zako()
        If fEnemyType = 8 Or fEnemyType = 9 Then SetMove_MidBoss()
        If fEnemyType >= 10 Then SetMove_MainBoss()

        ' Move receives the velocity chosen on this call, so a phase change takes effect on the
        ' same frame.
        Move(fVX, fVY)

        vTime = vTime + 1
        ' After the wrap, vTime is 0 again, so the spawn branches of the movement routines fire
        ' once more.
        If vTime > 9999 Then vTime = 0
    End Sub

    Public Sub SetMove_Zako()
        Select Case fEnemyType ''敵の動きセット
            Case 0 : SetMove_Sub0()
            Case 1 : SetMove_Sub1()
            Case 2 : SetMove_Sub2()
            Case 3, 4 : SetMove_Sub3()
            Case 5 : SetMove_Sub4()
            Case 6 : SetMove_Sub5()
            Case 7 : SetMove_Sub6()
        End Select
    End Sub

    Public Sub SetMove_MidBoss()
        SetMove_Sub7()
    End Sub

    Public Sub SetMove_MainBoss()
        Select Case fEnemyType
            ' Type 13 matches no case here, so its velocity keeps the default of zero.
            Case 10 To 12, 14 : Move_Sub8()
        End Select
    End Sub

    Public Sub SetMove_Sub0()

        ' Spawn step: an enemy on the right half of the 640 split drifts left or falls straight,
        ' and one on the left drifts right or falls straight, while always descending.
        If vTime = 0 Then
            Me.Revise = 1
            If X > 320 Then
                Select Case Rand(1)
                    Case 0 : fVX = -AIRENEMY_SPEED
                    Case 1 : fVX = 0
                End Select
            Else
                Select Case Rand(1)
                    Case 0 : fVX = AIRENEMY_SPEED
                    Case 1 : fVX = 0
                End Select
            End If
            fVY = AIRENEMY_SPEED
        End If
        ' With vMoveTime 30, the enemy halts at vTime 30 and holds until vTime 180.
        If vTime = vMoveTime Then
            fVX = 0 : fVY = 0
        End If
        ' On leaving, it picks any of three horizontal directions and keeps falling. Revise
        ' returns to 0 for the exit.
        If vTime = vMoveTime + vStayTime Then
            Me.Revise = 0
            Select Case Rand(2)
                Case 0 : fVX = -AIRENEMY_SPEED
                Case 1 : fVX = 0
                Case 2 : fVX = AIRENEMY_SPEED
            End Select
            fVY = AIRENEMY_SPEED
        End If

    End Sub

    Public Sub SetMove_Sub1()
        If vTime = 0 Then
            Me.Revise = 1
            If X > 320 Then
                Select Case Rand(1)
                    Case 0 : fVX = -AIRENEMY_SPEED
                    Case 1 : fVX = 0
                End Select
            Else
                Select Case Rand(1)
                    Case 0 : fVX = AIRENEMY_SPEED
                    Case 1 : fVX = 0
                End Select
            End If
            fVY = AIRENEMY_SPEED
        End If
        If vTime = vMoveTime Then
            fVX = 0 : fVY = 0
        End If
        ' Type 1 leaves upward instead, drifting left or straight, and keeps Revise at 1.
        If vTime = vMoveTime + vStayTime Then
            Me.Revise = 1
            Select Case Rand(1)
                Case 0 : fVX = -AIRENEMY_SPEED
                Case 1 : fVX = 0.0
            End Select
            fVY = -AIRENEMY_SPEED
        End If
    End Sub

    Public Sub SetMove_Sub2()
        If vTime = 0 Then
            Me.Revise = 1

            If X > 320 Then
                Select Case Rand(1)
                    Case 0 : fVX = -AIRENEMY_SPEED
                    Case 1 : fVX = 0.0
                End Select
            Else
                Select Case Rand(1)
                    Case 0 : fVX = AIRENEMY_SPEED
                    Case 1 : fVX = 0.0
                End Select
            End If
            fVY = AIRENEMY_SPEED
        End If
        ' Type 2 does not halt at vMoveTime. Within the window 30 to 79, only vTime 40 and 60 pass
        ' the Mod 20 test, and each time one of eight directions is chosen at random.
        If vTime >= vMoveTime And vTime < vMoveTime + vStayTime AndAlso vTime Mod 20 = 0 Then
            Select Case Rand(7)
                Case 0 : fVX = -AIRENEMY_SPEED : fVY = -AIRENEMY_SPEED
                Case 1 : fVX = 0.0 : fVY = -AIRENEMY_SPEED
                Case 2 : fVX = AIRENEMY_SPEED : fVY = -AIRENEMY_SPEED
                Case 3 : fVX = -AIRENEMY_SPEED : fVY = 0.0
                Case 4 : fVX = AIRENEMY_SPEED : fVY = 0.0
                Case 5 : fVX = -AIRENEMY_SPEED : fVY = AIRENEMY_SPEED
                Case 6 : fVX = 0.0 : fVY = AIRENEMY_SPEED
                Case 7 : fVX = AIRENEMY_SPEED : fVY = AIRENEMY_SPEED

            End Select
        End If
        ' At vTime 80 the wandering ends and the enemy climbs away, overriding the last random
        ' direction.
        If vTime = vMoveTime + vStayTime Then
            Me.Revise = 0
            Select Case Rand(1)
                Case 0 : fVX = -AIRENEMY_SPEED
                Case 1 : fVX = 0.0
            End Select
            fVY = -AIRENEMY_SPEED
        End If
    End Sub

    ''' <summary>
    ''' Shared by types 3 and 4. It works like SetMove_Sub0 but uses a fixed 1.5 speed: descend for
    ''' 80 frames, hold for 150, then rise.
    ''' </summary>
    Public Sub SetMove_Sub3()
        If vTime = 0 Then
            Me.Revise = 1
            Select Case Rand(2)
                Case 0 : fVX = -1.5
                Case 1 : fVX = 0.0
                Case 2 : fVX = 1.5
            End Select
            fVY = 1.5
        End If
        If vTime = vMoveTime Then
            fVX = 0 : fVY = 0
        End If
        If vTime = vMoveTime + vStayTime Then
            Me.Revise = 0
            Select Case Rand(1)
                Case 0 : fVX = -1.5
                Case 1 : fVX = 0.0
            End Select
            fVY = -1.5
        End If
    End Sub

    ''' <summary>
    ''' Ground enemies never stop. They set the same velocity on every call: type 5 moves straight
    ''' down, type 6 moves down-right and type 7 moves down-left.
    ''' </summary>
    Public Sub SetMove_Sub4()
        fVX = 0.0
        fVY = GROUNDENEMY_SPEED
    End Sub

    Public Sub SetMove_Sub5()
        fVX = GROUNDENEMY_SPEED
        fVY = GROUNDENEMY_SPEED
    End Sub

    Public Sub SetMove_Sub6()
        fVX = -GROUNDENEMY_SPEED
        fVY = GROUNDENEMY_SPEED
    End Sub

    ''' <summary>
    ''' Mid bosses descend only vertically for vMoveTime frames (80 for type 8, 60 for type 9), hold
    ''' for 150, then rise.
    ''' </summary>
    Public Sub SetMove_Sub7()
        If vTime = 0 Then
            Me.Revise = 1
            fVX = 0 : fVY = 1.5
        End If
        If vTime = vMoveTime Then
            fVX = 0 : fVY = 0
        End If
        If vTime = vMoveTime + vStayTime Then
            Me.Revise = 0
            fVX = 0 : fVY = -1.5
        End If
    End Sub

    Public Sub Move_Sub8()
        ' Chooses a random horizontal heading of 1 once at spawn; there is no vertical motion.
        If vTime = 0 Then
            If Rand(1) = 0 Then
                fVX = -1
            Else
                fVX = 1
            End If
            fVY = 0
        End If
        ' Reverses direction whenever the sprite touches either edge of the SCREEN_X to SCREEN_X +
        ' SCREEN_W band.
        If X <= SCREEN_X Or X + Width >= SCREEN_X + SCREEN_W Then
            fVX = -fVX
        End If
    End Sub

    '****************************************************************
    '*  発射                                                          *
    '****************************************************************
    Public Sub Fire()

        ' No shot is made while oGirl is Nothing or while the enemy is below Y 240. This is
        ' stricter than the 320 limit in SetMove.
        If oGirl Is Nothing Then Exit Sub
        If Y > 240 Then Exit Sub

        Select Case fEnemyType ''発射する敵の追加
            Case 0 To 2, 5 To 7
                Fire_Sub0()
            Case 3
                Fire_Sub1()
            Case 4
                Fire_Sub2()
            Case 8
                Fire_Sub3()
            Case 9
                Fire_Sub2()
            Case 10
                Fire_Sub4()
            Case 11
                Fire_Sub2()
            Case 12
                ' Dividing with / gives a Double, so at rank 0 the interval is 22.5. Combined with
                ' the Mod 5 gate from SetMove, the 16-way burst lands on multiples of 45. At rank
                ' 1 the interval is 20.
                If vTime > 0 And vTime Mod (aBossRapid(vRankLev) / 2) = 0 Then Fire_Sub4()
                Fire_Sub6()
            Case 13
                If vTime > 0 And vTime Mod (aBossRapid(vRankLev) / 2) = 0 Then Fire_Sub4()
                Fire_Sub2()
            Case 14
                If vTime > 0 And vTime Mod (aBossRapid(vRankLev) / 2) = 0 Then FireSub_Last01()
                FireSub_Last02()
        End Select

    End Sub

    Public Sub Fire_Sub0()

        Dim newID As Integer

        newID = BalletID()
        ' One bullet from the sprite centre, with fixed arguments 2 and 0 instead of a computed
        ' angle.
        If newID <> -1 Then oBallet(newID) = New Ballet(X + Width / 2, Y + Height / 2, 2, 0)

    End Sub

    Public Sub Fire_Sub1()
        Dim angle As Double
        Dim newID As Integer
        Dim cnt As Integer

        angle = BalletAtan2(Me)
        ' Six bullets spaced PI2 / 6 apart, starting from the BalletAtan2 angle. Fire_Sub3 and
        ' Fire_Sub4 follow the same scheme with 8 and 16 bullets.
        For cnt = 0 To 2 * 3 - 1
            Dim baseAngle As Double = angle + cnt * (PI2 / 6)
            newID = BalletID()
            ' A bullet is dropped when BalletID returns -1, so a full pool thins out the ring
            ' rather than failing.
            If newID <> -1 Then oBallet(newID) = New Ballet(X + Width / 2, Y + Height / 2, 1, baseAngle)
        Next

    End Sub

    Public Sub Fire_Sub2()
        Dim newID As Integer
        ' A single bullet on the BalletAtan2 angle plus a RndAngle offset with argument PI / 4.
        Dim baseAngle As Double = BalletAtan2(Me) + RndAngle(PI / 4)
        newID = BalletID()
        If newID <> -1 Then oBallet(newID) = New Ballet(X + Width / 2, Y + Height / 2, 1, baseAngle)

    End Sub

    Public Sub Fire_Sub3()
        Dim angle As Double
        Dim newID As Integer
        Dim cnt As Integer

        angle = BalletAtan2(Me)
        For cnt = 0 To 2 * 4 - 1
            Dim baseAngle As Double = angle + cnt * (PI2 / 8)
            newID = BalletID()
            If newID <> -1 Then oBallet(newID) = New Ballet(X + Width / 2, Y + Height / 2, 1, baseAngle)
        Next
    End Sub

    Public Sub Fire_Sub4()
        Dim angle As Double
        Dim newID As Integer
        Dim cnt As Integer

        angle = BalletAtan2(Me)
        For cnt = 0 To 2 * 8 - 1
            Dim baseAngle As Double = angle + cnt * (PI2 / 16)
            newID = BalletID()
            If newID <> -1 Then oBallet(newID) = New Ballet(X + Width / 2, Y + Height / 2, 1, baseAngle)
        Next

    End Sub

    Public Sub Fire_Sub5()
        Dim baseAngle As Double
        Dim newID As Integer
        Dim cnt As Integer

        baseAngle = (PI2 / 15) * Rand(14)
        For cnt = 0 To 15 - 1
            newID = BalletID()
            If newID <> -1 Then oBallet(newID) = New Ballet(X + Width / 2, Y + Height / 2, 1, baseAngle + cnt * (PI2 / 15))
        Next
    End Sub

    '32発同心円、以降32発ずつ発射位置を後ろにずらしていく
    Public Sub Fire_Sub6()
        ' A Static local in an instance method is kept per Enemy object, so each boss remembers
        ' its own ring origin between calls.
        Static angle As Double
        Dim baseAngle As Double
        Dim newID As Integer

        If vTime = 0 Then
            vAngleCnt = 0
            angle = BalletAtan2(Me)
        End If
        ' Each call fires one bullet, advancing by PI2 / 32. At one call every 5 frames, a full
        ' ring of 32 takes 160 frames.
        baseAngle = angle + (PI2 / 32) * vAngleCnt
        newID = BalletID()
        If newID <> -1 Then oBallet(newID) = New Ballet(X + Width / 2, Y + Height / 2, 1, baseAngle)
        vAngleCnt = vAngleCnt + 1
        ' After shot 31 the origin is recomputed, so each new ring starts from a fresh BalletAtan2
        ' angle.
        If vAngleCnt > 31 Then
            angle = BalletAtan2(Me)
            vAngleCnt = 0
        End If

    End Sub
    Public Sub FireSub_Last01()
        Dim angle As Double
        Dim newID As Integer
        Dim cnt As Integer

        ' The last boss fires its 16-way burst from the fixed offset X + 30, Y + 25 instead of the
        ' sprite centre.
        angle = BalletAtan2b(X + 30, Y + 25)
        For cnt = 0 To 2 * 8 - 1
            Dim baseAngle As Double = angle + cnt * (PI2 / 16)
            newID = BalletID()
            If newID <> -1 Then oBallet(newID) = New Ballet(X + 30, Y + 25, 1, baseAngle)
        Next
    End Sub

    '32発同心円、以降32発ずつ発射位置を後ろにずらしていく
    Public Sub FireSub_Last02()
        ' Same rotating ring as Fire_Sub6, emitted from the offset X + 152, Y + 92.
        Static angle As Double
        Dim baseAngle As Double
        Dim newID As Integer

        If vTime = 0 Then
            vAngleCnt = 0
            angle = BalletAtan2b(X + 152, Y + 92)
        End If
        baseAngle = angle + (PI2 / 32) * vAngleCnt
        newID = BalletID()
        If newID <> -1 Then oBallet(newID) = New Ballet(X + 152, Y + 92, 1, baseAngle)
        vAngleCnt = vAngleCnt + 1
        If vAngleCnt > 31 Then
            angle = BalletAtan2(Me)
            vAngleCnt = 0
        End If

    End Sub

    '**********************************************
    '* ダメージを与える
    '**********************************************

    Public Sub Damage(Optional pHP As Integer = 1)
        ' pHP defaults to 1, so a 2-HP enemy dies on the second hit.
        fHP = fHP - pHP
        If fHP <= 0 Then
            ' From rank 5 upward, a dying enemy fires once more, still subject to the gates in
            ' Fire.
            If vRankLev >= 5 Then Fire()
            ' Kill is only set here. Removing the enemy is left to whoever reads the Kill
            ' property.
            fKill = 1
            ItemDrop_Main()
        End If
    End Sub

    Public Sub ItemDrop_Main()
        ' An enemy whose class matches none of the three cases drops nothing.
        Select Case EnemyClass
            Case CLASS_ZAKO : ItemDrop_Zako()
            Case CLASS_MIDZAKO : ItemDrop_BigZako()
            Case CLASS_MIDBOSS : ItemDrop_MiddleBoss()
        End Select
    End Sub

    Public Sub ItemDrop_Zako()
        Dim nItem As Integer
        Dim newID As Integer
        newID = ItemID()
        ' vDropCnt is shared across all kills, and the checks run from the largest divisor down.
        ' At 240 the drop is LifePot, at 160 BigBullet, at 40 SmallBullet, and at 0 or any other
        ' count Juel.
        If vDropCnt > 0 And vDropCnt Mod 120 = 0 Then
            nItem = ItemEnum.LifePot
        ElseIf vDropCnt > 0 And vDropCnt Mod 80 = 0 Then
            nItem = ItemEnum.BigBullet
        ElseIf vDropCnt > 0 And vDropCnt Mod 40 = 0 Then
            nItem = ItemEnum.SmallBullet
        Else
            vDropJuel = vDropJuel + 1
            nItem = ItemEnum.Juel
        End If
        ' The counters have already advanced even if no item slot is free and nothing spawns.
        If newID <> -1 Then oItem(newID) = New Item(nItem, X, Y)
        ' The counter wraps from 999 back to 0, and 0 always falls through to Juel.
        vDropCnt = (vDropCnt + 1) Mod 1000

    End Sub

    Public Sub ItemDrop_BigZako()

        Dim nItem As Integer
        Dim newID As Integer

        vDropJuel = vDropJuel + 1
        nItem = ItemEnum.BigJuel
        newID = ItemID()
        If newID <> -1 Then oItem(newID) = New Item(nItem, X, Y)

    End Sub

    Public Sub ItemDrop_MiddleBoss()

        Dim nItem As Integer
        Dim newID As Integer

        ' Cases 0 to 9 map to one LifePot slot, five SmallBullet slots and four BigBullet slots.
        Select Case Rand(9)
            Case 0 : nItem = ItemEnum.LifePot
            Case 1 To 5 : nItem = ItemEnum.SmallBullet
            Case Else : nItem = ItemEnum.BigBullet
        End Select
        newID = ItemID()
        If newID <> -1 Then oItem(newID) = New Item(nItem, X, Y)

    End Sub

    '****************************************************************
    '*  fKindプロパティ                                              *
    '****************************************************************
    ReadOnly Property Kind() As Integer
        Get
            Kind = fKind
        End Get
    End Property

    '****************************************************************
    '*  EnemyClassプロパティ                                              *
    '****************************************************************
    ReadOnly Property EnemyClass() As Integer
        Get
            ' The ground types 5 to 7 fall into Zako, the same class as the small air types.
            If fEnemyType >= 10 Then
                EnemyClass = EnemyClassEnum.Mainboss
            Else
                Select Case fEnemyType
                    Case 0 To 2, 5 To 7 : EnemyClass = EnemyClassEnum.Zako
                    Case 3 To 4 : EnemyClass = EnemyClassEnum.BigZako
                    Case 8, 9 : EnemyClass = EnemyClassEnum.Midboss
                End Select
            End If
        End Get
    End Property

    '****************************************************************
    '*  fHPプロパティ                                                *
    '****************************************************************
    ReadOnly Property HP() As Integer
        Get
            HP = fHP
        End Get
    End Property

    '****************************************************************
    '*  fKillプロパティ                                              *
    '****************************************************************
    ReadOnly Property Kill() As Integer
        Get
            ' Holds 0 while alive and 1 once Damage has brought fHP to zero or below.
            Kill = fKill
        End Get
    End Property

End Class
