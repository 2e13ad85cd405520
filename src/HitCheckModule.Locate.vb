' Resolves collisions once per frame, after all objects have moved: player shots against enemies,
' the player against enemies through two helpers, enemy bullets against the player, and items
' against the player. Each helper gets a pool element ByRef, so assigning Nothing to the parameter
' empties that pool slot directly. A destroyed enemy pays its score, rank points, explosion and
' optional item drop, each taken from the enemy before its slot is cleared.
Imports DxLibDLL.DX
Module HitCheckModule
    Public Sub HitCheckMain()
        Dim i As Integer
        'vsEnemy

        For i = 0 To 99
            ' Shots are checked first, so enemies they destroy are already Nothing when the player
            ' checks below scan the pool.
            If Not (oShot(i) Is Nothing) Then
                HitCheck_ShotEnemy(oShot(i))
            End If
        Next
        HitCheck_GirlEnemy()

        For i = 0 To 99
            If Not (oEnemy(i) Is Nothing) Then
                HitCheck_Enemy(oEnemy(i))
            End If
        Next

        For i = 0 To 99
            If Not (oBallet(i) Is Nothing) Then

                HitCheck_Ballet(oBallet(i))

            End If
        Next

        For i = 0 To 99
            If Not (oItem(i) Is Nothing) Then

                HitCheck_Item(oItem(i))


            End If
        Next


    End Sub

    Private Sub HitCheck_ShotEnemy(ByRef pShot As Shot)
        Dim i As Integer
        Dim hitLocate As Locate

        ' Enemies are tested in slot order, and the first one that overlaps takes the hit.
        For i = 0 To 99 '判定順

            If Not (oEnemy(i) Is Nothing) Then

                '弾の判定を取得
                hitLocate = CheckHitEnableEnemy(oEnemy(i), GetLocate(pShot))

                ' A positive X in the returned Locate is the hit signal; an X of 0 or less counts
                ' as a miss.
                If hitLocate.X > 0 Then

                    ' pShot is the oShot(i) element passed ByRef, so this empties the shot's pool
                    ' slot; from here on only oEnemy(i) is used.
                    pShot = Nothing
                    ' Every hit pays 10 points, and a kill adds the enemy's own Score on top of
                    ' that.
                    oScore.GainScore(10)


                    oEnemy(i).Damage()

                    ' Damage is applied first, so Erased reflects the hit just taken.
                    If oEnemy(i).Erased = 1 Then
                        'ゲーム的なスコア
                        oScore.GainScore(oEnemy(i).Score)
                        RankUp(oEnemy(i).Rank())
                        ' The explosion and any dropped item are placed at the enemy's centre,
                        ' read while the object still exists.
                        AddVanish(GetCenterX(oEnemy(i)), GetCenterY(oEnemy(i)), oEnemy(i).VanishKind)

                        If oEnemy(i).DropItem > 0 Then
                            AddItem(oEnemy(i).DropItem, GetCenterX(oEnemy(i)), GetCenterY(oEnemy(i)))

                        End If

                        ' Runs only after every read of oEnemy(i), because the centre and drop
                        ' values need the live object.
                        oEnemy(i) = Nothing

                    End If

                    Exit For 'SHOTは次へ
                End If

            End If
        Next

    End Sub
    Private Sub HitCheck_GirlEnemy()
        Dim i As Integer
        Dim hitLocate As Locate

        ' Uses the same kill sequence as the shot case, but tests oGirl through
        ' CheckHitEnableGirlEnemy and does not damage the player; Exit For limits it to one enemy
        ' per frame.
        For i = 0 To 99 '判定順

            If Not (oEnemy(i) Is Nothing) Then

                '弾の判定を取得
                hitLocate = CheckHitEnableGirlEnemy(oEnemy(i), oGirl)

                If hitLocate.X > 0 Then
                    oScore.GainScore(10)


                    oEnemy(i).Damage()

                    If oEnemy(i).Erased = 1 Then
                        'ゲーム的なスコア
                        oScore.GainScore(oEnemy(i).Score)
                        RankUp(oEnemy(i).Rank())
                        AddVanish(GetCenterX(oEnemy(i)), GetCenterY(oEnemy(i)), oEnemy(i).VanishKind)

                        If oEnemy(i).DropItem > 0 Then
                            AddItem(oEnemy(i).DropItem, GetCenterX(oEnemy(i)), GetCenterY(oEnemy(i)))

                        End If

                        oEnemy(i) = Nothing

                    End If

                    Exit For 'SHOTは次へ
                End If

            End If
        Next
    End Sub
    Private Sub HitCheck_Enemy(ByRef pEnemy As Enemy) '自機VS敵


        Dim hitLocate As Locate

        '自機を判定
        hitLocate = CheckHitEnableEnemy(pEnemy, GetLocate(oGirl))
        ' On contact the player always takes damage, and the enemy also receives one Damage call.
        If hitLocate.X > 0 Then
            oScore.GainScore(10)
            'ダメージ処理
            ReceivedDamage()

            pEnemy.Damage()
            If pEnemy.Erased() = 1 Then
                '敵にもダメージを与えておく
                oScore.GainScore(pEnemy.Score)
                RankUp(pEnemy.Rank)
                AddVanish(GetCenterX(pEnemy), GetCenterY(pEnemy), pEnemy.VanishKind)
                If pEnemy.DropItem > 0 Then
                    AddItem(pEnemy.DropItem(), GetCenterX(pEnemy), GetCenterY(pEnemy))
                End If
                ' pEnemy is the oEnemy(i) element passed ByRef, so this frees the enemy's pool
                ' slot.
                pEnemy = Nothing


            Else
                'では無い場合。被弾で消される敵
                If pEnemy.isSubsume = 1 Then
                    ' An enemy that survives and has isSubsume = 1 still disappears on contact,
                    ' but pays no kill score, rank or item.
                    AddVanish(GetCenterX(pEnemy), GetCenterY(pEnemy), pEnemy.VanishKind)
                    pEnemy = Nothing

                End If

            End If


        End If


    End Sub
    Private Sub HitCheck_Ballet(ByRef pBallet As Ballet) '敵弾VS自機
        Dim radius, distance As Double
        Dim CenterReset As Integer

        CenterReset = 0
        ' CenterReset is 1 while the player's Y is above 300 and is handed to GetDistance as its
        ' last argument.
        If oGirl.Y < 300 Then
            CenterReset = 1
        End If
        radius = pBallet.Radius
        ' Arguments are paired as x1, x2, y1, y2: the bullet's X against the player's horizontal
        ' centre, with both Ys shifted down by the bullet radius; a hit needs a distance under
        ' that radius.
        distance = GetDistance(pBallet.X, oGirl.X + oGirl.Width / 2, pBallet.Y + radius, oGirl.Y + radius, CenterReset)

        If (distance < radius) Then
            '被弾判定
            ReceivedDamage()
            ' Frees the oBallet slot through the ByRef parameter.
            pBallet = Nothing

        End If


    End Sub
    Private Sub HitCheck_Item(ByRef pItem As Item) '自機VSアイテム

        '当たり判定関係を計算
        Dim radius, distance As Double
        Dim CenterReset As Integer

        CenterReset = 0
        If oGirl.Y < 300 Then
            CenterReset = 1
        End If
        radius = pItem.Radius

        ' Uses the same distance test as bullets, with the item's radius.
        distance = GetDistance(pItem.X, oGirl.X + oGirl.Width / 2, pItem.Y + radius, oGirl.Y + radius, CenterReset)

        If (distance < radius) Then
            ' There is no Case Else, so an item of any other kind gives nothing but is still
            ' collected below.
            Select Case pItem.Kind

                Case ITEM_POW
                    'パワーアップ！
                    DxLibDLL.DX.PlaySoundMem(hSPow, DX_PLAYTYPE_BACK)
                    oGirl.PowerUp()

                Case ITEM_BOMB
                    'ボム増加！
                    DxLibDLL.DX.PlaySoundMem(hSPow, DX_PLAYTYPE_BACK)
                    oGirl.GainBomb(1)

                Case ITEM_HP
                    '体力回復！
                    DxLibDLL.DX.PlaySoundMem(hSPow, DX_PLAYTYPE_BACK)
                    oGirl.GainHP(1)

                Case ITEM_SCORES, ITEM_SCOREL
                    '得点
                    DxLibDLL.DX.PlaySoundMem(hSJuel, DX_PLAYTYPE_BACK)
                    vGetJuel += 1
                    ' A small score item pays 100 and a large one pays 500; both count in
                    ' vGetJuel.
                    oScore.GainScore(If(pItem.Kind = ITEM_SCORES, 100, 500))
            End Select
            'アイテムの取得
            pItem = Nothing
        End If

    End Sub

End Module
