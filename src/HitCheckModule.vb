''' <summary>
''' Runs the per-frame collision pass. HitCheckMain calls four checks in a fixed order: player shots
''' against enemies, enemy bullets against the heroine, ramming air enemies against the heroine, and
''' items against the heroine. Each check walks a fixed-size array of slots in which Nothing marks a
''' free slot, and each clears the slot of whatever it consumes. All four use IsHit, a box-overlap
''' test that shrinks the heroine to a small core box when asked. When a heroine check ends the
''' game, it sets oGirl to Nothing, and the later checks in the same pass then exit on that null.
''' </summary>
Module HitCheckModule
    Public Sub HitCheckMain()
        HitCheckShotToEnemy()
        HitCheckBalletToGirl()
        HitCheckEnemyToGirl()
        HitCheckItemToGirl()
    End Sub
    '-------- ショットとエネミーの当たり判定
    Public Sub HitCheckShotToEnemy()
        ' lClass keeps the enemy's class from before DamageEnemy runs, so the shot decision below
        ' uses the class the enemy had when hit.
        Dim i, j, lClass As Integer
        ' Removing a shot is always followed by Exit For, so oShot(i) is never read after it
        ' becomes Nothing. A laser that survives keeps testing the remaining enemies in the same
        ' frame, so one laser can damage several CLASS_ZAKO enemies at once.
        For i = 0 To SHOTS_MAX - 1
            If oShot(i) IsNot Nothing Then
                For j = 0 To ENEMIES_MAX - 1
                    If oEnemy(j) IsNot Nothing Then
                        ' Shots use their full box against the enemy's full box, with no shrunken
                        ' core.
                        If IsHit(oShot(i), oEnemy(j)) = 1 Then
                            lClass = oEnemy(j).EnemyClass
                            DamageEnemy(j, oShot(i).AP, 0)
                            ' Normal shots vanish on their first hit. Lasers pass through
                            ' CLASS_ZAKO enemies and stop only on an enemy of a higher class.
                            If oShot(i).Type = SHOT_NORMAL Then
                                '非強化弾は消える
                                oShot(i) = Nothing
                                Exit For
                            Else
                                If lClass > CLASS_ZAKO Then
                                    oShot(i) = Nothing
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next j
            End If
        Next i
    End Sub
    '------弾と女の子の当たり判定
    Public Sub HitCheckBalletToGirl()
        Dim i As Integer
        '無敵中は判定しない
        If oGirl Is Nothing Then Exit Sub
        If oGirl.Invinsible = 1 Then Exit Sub
        ' While vFade is above zero the heroine takes no bullet hits either.
        If vFade > 0 Then Exit Sub
        For i = 0 To BALLETS_MAX - 1
            If oBallet(i) IsNot Nothing Then
                ' Passing 1 tests the bullet against a 4x4 box at the heroine's centre, so a
                ' bullet can touch her sprite's edges without hitting.
                If IsHit(oBallet(i), oGirl, 1) = 1 Then
                    ' With AutoBomb on, a hit while bombs are in stock costs a power level and
                    ' fires AutoBomb instead of HP. Only with zero bombs does HP drop.
                    If oConfig.AutoBomb = 1 Then
                        '爆弾自動仕様
                        If oGirl IsNot Nothing Then
                            If oGirl.Bomb > 0 Then
                                oGirl.PowerDown()
                                oGirl.AutoBomb()
                            Else
                                oGirl.GainHP(-1)
                                ' On game over the heroine is replaced by a small vanishing effect
                                ' and the sub exits, because the rest of the loop would read the
                                ' now-Nothing oGirl.
                                If oGirl.Over = 1 Then
                                    oGirlVanish = New Vanishing(oGirl.X, oGirl.Y, VANISH_SMALL)
                                    oGirl = Nothing
                                    Exit Sub
                                Else
                                    ' After losing HP, a heroine with no bombs is given one back.
                                    ' The next hit under AutoBomb then takes the Bomb > 0 branch.
                                    oGirl.PowerDown()
                                    '残機いたら回復
                                    If oGirl.Bomb <= 0 Then oGirl.GainBomb(1)

                                End If
                            End If
                        End If
                    Else
                        '通常仕様
                        oGirl.GainHP(-1)
                        If oGirl.Over = 1 Then
                            '残機が無ければゲームオーバー
                            oGirlVanish = New Vanishing(oGirl.X, oGirl.Y, VANISH_SMALL)
                            oGirl = Nothing
                            Exit Sub
                        Else
                            '残機いればパワーダウン
                            oGirl.PowerDown()
                            '残機いたら回復
                            If oGirl.Bomb <= 0 Then oGirl.GainBomb(1)
                        End If
                    End If

                    '弾消滅
                    oBallet(i) = Nothing
                End If
            End If
        Next i
    End Sub
    Public Sub HitCheckEnemyToGirl()
        Dim i As Integer
        '無敵中は判定しない
        If oGirl Is Nothing Then Exit Sub
        If oGirl.Invinsible = 1 Then Exit Sub
        If vFade > 0 Then Exit Sub
        For i = 0 To ENEMIES_MAX - 1
            '体当たりをする敵だけ
            If oEnemy(i) IsNot Nothing Then
                ' Only air enemies (KIND_AIR), which ram the heroine, are checked.
                If oEnemy(i).Kind = KIND_AIR Then
                    If IsHit(oEnemy(i), oGirl, 1) = 1 Then
                        ' In the AutoBomb branch the rammer is removed whatever its class, unless
                        ' the sub has already exited on game over.
                        If oConfig.AutoBomb = 1 Then
                            '爆弾自動仕様
                            If oGirl IsNot Nothing Then
                                If oGirl.Bomb > 0 Then
                                    oGirl.PowerDown()
                                    oGirl.AutoBomb()
                                Else
                                    oGirl.GainHP(-1)
                                    If oGirl.Over = 1 Then
                                        oGirlVanish = New Vanishing(oGirl.X, oGirl.Y, VANISH_SMALL)
                                        oGirl = Nothing
                                        Exit Sub
                                    Else
                                        oGirl.PowerDown()
                                        '残機いたら回復
                                        If oGirl.Bomb <= 0 Then oGirl.GainBomb(1)

                                    End If
                                End If
                            End If
                            'エネミー消滅
                            oEnemy(i) = Nothing
                        Else
                            '通常仕様
                            If oEnemy(i).EnemyClass > CLASS_MIDBOSS Then
                                ' A rammer of class above CLASS_MIDBOSS costs 99 HP instead of 1
                                ' and is not removed here. Any lesser rammer is removed at once.
                                oGirl.GainHP(-99)
                            Else
                                oGirl.GainHP(-1)
                                oEnemy(i) = Nothing
                            End If
                            ' On game over the sub exits before the removal below, so a rammer
                            ' above CLASS_MIDBOSS stays in its slot. Otherwise every branch ends
                            ' by clearing the enemy.
                            If oGirl.Over = 1 Then
                                '残機が無ければゲームオーバー
                                oGirlVanish = New Vanishing(oGirl.X, oGirl.Y, VANISH_SMALL)
                                oGirl = Nothing
                                Exit Sub
                            Else
                                '残機いればパワーダウン
                                oGirl.PowerDown()
                                '残機いたら回復
                                If oGirl.Bomb <= 0 Then oGirl.GainBomb(1)
                            End If

                        End If
                        'エネミー消滅
                        oEnemy(i) = Nothing
                    End If
                End If
            End If
        Next i
    End Sub

    Public Sub HitCheckItemToGirl()
        Dim i As Integer
        If oGirl Is Nothing Then Exit Sub
        For i = 0 To ITEMS_MAX - 1
            If oItem(i) IsNot Nothing Then
                ' Items are tested against the heroine's full sprite box, not the 4x4 core. Exit
                ' For stops after the first pickup, so at most one item is collected per frame,
                ' and a second overlapping item is taken on a later frame if it still touches.
                If IsHit(oItem(i), oGirl) = 1 Then
                    GetItem(i)
                    Exit For
                End If
            End If
        Next i
    End Sub
    '-----Hit判定
    Public Function IsHit(pObj1 As Sprite, pObj2 As Sprite, Optional pToPlayer As Integer = 0) As Object
        ' The result is 1 for a hit and 0 otherwise, returned as an Object; callers compare it
        ' with 1.
        Dim lAns As Integer = 0
        Dim lObj2X, lObj2Y As Double
        Dim lObj2W, lObj2H As Double
        ' The second sprite is swapped for a 4x4 box with the same centre. For a 32x32 heroine at
        ' (100,100) the box starts at (114,114), and its centre (116,116) matches hers.
        If pToPlayer = 1 Then
            lObj2X = pObj2.X + pObj2.Width / 2 - 2
            lObj2Y = pObj2.Y + pObj2.Height / 2 - 2
            lObj2W = 4
            lObj2H = 4
        Else
            lObj2X = pObj2.X
            lObj2Y = pObj2.Y
            lObj2W = pObj2.Width
            lObj2H = pObj2.Height
        End If
        ' X and Y are top-left corners, so the boxes are compared at their centres.
        Dim xa As Double = Math.Abs(pObj1.X + pObj1.Width / 2 - (lObj2X + lObj2W / 2))
        Dim ya As Double = Math.Abs(pObj1.Y + pObj1.Height / 2 - (lObj2Y + lObj2H / 2))
        ' On each axis the boxes overlap only when the centre distance is below half the sum of
        ' their sizes, and a hit needs both axes to overlap.
        Dim xb As Double = (pObj1.Width + lObj2W) / 2
        Dim yb As Double = (pObj1.Height + lObj2H) / 2
        ' Strict comparison, so boxes that only touch do not hit. For widths 16 and 4, xb is 10: a
        ' centre distance of 9 hits and 10 does not.
        If xa < xb And ya < yb Then lAns = 1
        Return lAns
    End Function

End Module
