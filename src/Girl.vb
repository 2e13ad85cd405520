' Holds the player sprite's per-frame state: life, charge meter, bomb stock, shot level, weapon
' type and an invincibility countdown. MoveGirl runs once per frame and drives everything else. It
' adds one point of charge and fires on a fixed frame interval. It reads the joypad for weapon
' toggling, bombs, charged bursts and movement. Damage, pickups and bombs feed back into the
' shared rank, score and oBomb, and fOver marks the end of play once life reaches zero.
Imports DxLibDLL.DX

Public Class Girl
    Inherits Sprite

    Private fLevel As Integer
    Private fHP As Integer
    Private fMP As Integer
    Private fBomb As Integer
    Private fArm As Integer
    Private fOver As Integer
    Private fInvinsible As Integer
    Private vShotCnt As Integer

    Public Sub New(ByVal pX As Double, ByVal pY As Double)

        X = pX
        Y = pY
        Handle = hGirl

        vShotCnt = 0
        fHP = 3
        fMP = 0
        fBomb = 3
        fLevel = 0
        fArm = SHOT_NORMAL

        fOver = 0
        Revise = 1

    End Sub

    Sub MoveGirl()

        ' Frames between volleys, indexed by fArm, so fArm must stay 0 or 1; the normal weapon
        ' fires every 15 frames and the other every 10.
        Dim aShotTime() As Integer = {15, 10}

        GainMP(1)

        vShotCnt += 1

        ' Resets the frame counter before it can overflow; volleys keep coming because the counter
        ' restarts at a multiple of both intervals.
        If vShotCnt > 99999 Then
            vShotCnt = 0
        End If

        If vShotCnt Mod aShotTime(fArm) = 0 Then
            Fire()
        End If

        If fInvinsible > 0 Then
            fInvinsible -= 1
        End If

        Dim keyState As Integer = GetJoypadInputState(DX_INPUT_KEY_PAD1)

        If (keyState And oConfig.ChangeButton) Then
            ' PushChange remembers that the button is still held, so one press toggles the weapon
            ' once instead of every frame; 1 - fArm keeps it at 0 or 1.
            If oKey.PushChange = 0 Then

                fArm = 1 - fArm

                oKey.PushChange = 1

            End If
        Else
            oKey.PushChange = 0
        End If

        If (keyState And oConfig.BombButton) Then

            ' A bomb starts only when none is active and stock remains; holding the button does
            ' nothing more while oBomb exists.
            If oBomb Is Nothing And fBomb > 0 Then

                fBomb -= 1

                vUseBomb = 1

                oBomb = New Bomb(BOMB_QUICK)

                RankUp(-5)

            End If
        End If

        If (keyState And oConfig.MagicButton) Then

            ' The burst needs a full meter and empties it, so the next one waits for MP to build
            ' back up to CHARGE_MAX.
            If oBomb Is Nothing And fMP >= CHARGE_MAX Then

                vChargeUse += 1

                fMP = 0

                oBomb = New Bomb(BOMB_CHARGE)

            End If
        End If

        Dim dX As Double
        Dim dY As Double

        dX = 0
        dY = 0

        ' Bits 8, 1, 2 and 4 are the pad's up, down, left and right; with opposite directions held
        ' the later test wins, and diagonals move at full speed on both axes.
        If (keyState And 8) <> 0 Then
            dY = -GIRL_SPEED
        End If
        If (keyState And 1) <> 0 Then
            dY = GIRL_SPEED
        End If
        If (keyState And 2) <> 0 Then
            dX = -GIRL_SPEED
        End If
        If (keyState And 4) <> 0 Then
            dX = GIRL_SPEED
        End If

        Move(dX, dY)

    End Sub

    Public Sub GainHP(Optional ByVal pHP As Integer = -1)

        ' The default of -1 is one hit; healing past 5 is clamped and adds a rank point instead.
        fHP += pHP

        If fHP > 5 Then
            RankUp(1)
            fHP = 5
        End If

        If pHP < 0 Then

            If fHP > 0 Then

                PlaySoundMem(hSDamage, DX_PLAYTYPE_BACK)

            Else

                PlaySoundMem(hSDown, DX_PLAYTYPE_BACK)

            End If

            ' Any loss costs 5 rank, clears the no-damage counter and grants 60 frames of
            ' invincibility.
            RankUp(-5)
            vNonDamage = 0
            fInvinsible = 60
        End If

        If fHP <= 0 Then
            fOver = 1
        End If

    End Sub

    Public Sub GainMP(Optional ByVal pMP As Integer = 1)

        ' Charge is added only while below CHARGE_MAX, and the sound plays on the step that
        ' reaches it.
        If fMP < CHARGE_MAX Then

            fMP += pMP

            If fMP >= CHARGE_MAX Then
                PlaySoundMem(hSCharge, DX_PLAYTYPE_BACK)
            End If

        End If

    End Sub

    Public Sub SetInvinsible(ByVal pTime As Integer)
        fInvinsible = pTime
    End Sub

    Public Sub PowerUp()

        PlaySoundMem(hSPow, DX_PLAYTYPE_BACK)
        ' A pickup at level 1 becomes a rank point and 1000 points, since the level stops at 1.
        If fLevel = 1 Then

            RankUp(1)

            oScore.GainScore(1000)

        End If

        fLevel = 1

    End Sub

    Public Sub PowerDown()
        fLevel = 0
    End Sub

    Public Sub GainBomb(Optional ByVal pBomb As Integer = 1)

        fBomb += pBomb

        If fBomb <= 0 Then
            fBomb = 0
        End If

        ' Reaching or staying at 5 bombs trades the excess for a rank point and 1000 points.
        If fBomb >= 5 Then

            RankUp(1)

            oScore.GainScore(1000)

            fBomb = 5

        End If

    End Sub

    Public Sub Fire()

        Dim aShotCnt() As Integer = {2, 4}
        Dim aPx() As Double = {0, -7, 7, -14, 14}
        Dim aPy() As Double = {10, 15}

        Dim aPangle(,) As Double = {
            {270, 255, 285, 235, 305},
            {270, 270, 270, 270, 270}
            }

        If fArm = SHOT_NORMAL Then
            PlaySoundMem(hSShot, DX_PLAYTYPE_BACK)
        Else
            PlaySoundMem(hSLaser, DX_PLAYTYPE_BACK)
        End If

        Dim dX As Double
        Dim dY As Double
        Dim i As Integer
        Dim n As Integer

        ' The bound is inclusive, so level 0 fires 3 shots (i 0 to 2) and level 1 fires 5,
        ' matching the five columns of aPx and aPangle; when the pool is full, shots are silently
        ' dropped.
        For i = 0 To aShotCnt(fLevel)

            n = ShotID()

            If n <> -1 Then

                dX = X + Width / 2 - 3 + aPx(i)

                ' Type 0 uses a fan of angles (270, 255, 285 ...), type 1 fires all shots straight
                ' at 270.
                dY = Y - aPy(fArm)

                oShot(n) = New Shot(fArm, dX, dY, aPangle(fArm, i))

            End If
        Next

    End Sub

    Public Sub AutoBomb()

        If fBomb > 0 AndAlso oBomb Is Nothing Then

            RankUp(-5)

            fBomb -= 1

            oBomb = New Bomb(BOMB_QUICK)

        End If

    End Sub

    Public Sub DrawHit()

        If oConfig.ShowHit <> 0 Then
            Dim X1 As Double
            Dim Y1 As Double
            Dim X2 As Double
            Dim Y2 As Double

            ' Draws a 4-by-4 red box centred on the sprite to show the hit point.
            X1 = X + Width / 2 - 2
            Y1 = Y + Height / 2 - 2
            X2 = X1 + 4
            Y2 = Y1 + 4

            DrawBox(X1, Y1, X2, Y2, GetColor(255, 0, 0), 1)
        End If

    End Sub

    Public ReadOnly Property Invinsible() As Integer
        Get
            If fInvinsible > 0 Then
                Invinsible = 1
            Else
                Invinsible = 0
            End If
        End Get
    End Property

    Public ReadOnly Property HP()
        Get
            Return fHP
        End Get
    End Property

    Public ReadOnly Property MP()
        Get
            Return fMP
        End Get
    End Property

    Public ReadOnly Property Bomb()
        Get
            Return fBomb
        End Get
    End Property

    Public ReadOnly Property Over()
        Get
            Return fOver
        End Get
    End Property

End Class
