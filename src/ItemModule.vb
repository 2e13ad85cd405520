Imports DxLibDLL

Module ItemModule
    Public Sub ItemMain()
        ItemMove()
        ItemDraw()
    End Sub
    Public Sub ItemMove()
        Dim i As Integer
        For i = 0 To ITEMS_MAX - 1
            If oItem(i) IsNot Nothing Then
                ' Items fall 2 px per frame and are dropped once Out reports 1.
                oItem(i).Move(0, 2)
                If oItem(i).Out = DTRUE Then oItem(i) = Nothing
            End If
        Next i

    End Sub
    Public Sub ItemDraw()
        Dim i As Integer
        For i = 0 To ITEMS_MAX - 1
            If oItem(i) IsNot Nothing Then
                oItem(i).Draw()
            End If
        Next i
    End Sub
    Public Sub GetItem(pID As Integer)
        ' The two score items score 100 and 500 and count a jewel. The power, bomb and HP items act
        ' only while the heroine exists, and the power item plays no sound here.
        Select Case oItem(pID).Kind
            Case ITEM_SCORES
                DX.PlaySoundMem(hSJuel, DX.DX_PLAYTYPE_BACK)
                vGetJuel += 1
                oScore.GainScore(100)
            Case ITEM_SCOREL
                DX.PlaySoundMem(hSJuel, DX.DX_PLAYTYPE_BACK)
                vGetJuel += 1
                oScore.GainScore(500)
            Case ITEM_POW
                If Not oGirl Is Nothing Then oGirl.PowerUp()
            Case ITEM_BOMB '残機
                If Not oGirl Is Nothing Then
                    DX.PlaySoundMem(hSPow, DX.DX_PLAYTYPE_BACK)
                    oGirl.GainBomb(1)
                End If
            Case ITEM_HP '残機
                If Not oGirl Is Nothing Then
                    DX.PlaySoundMem(hSPow, DX.DX_PLAYTYPE_BACK)
                    oGirl.GainHP(1)
                End If

        End Select
        ' The slot is cleared for every kind, including unknown ones and kinds skipped because the
        ' heroine was gone.
        oItem(pID) = Nothing
    End Sub
End Module
