Imports DxLibDLL

Module ItemModule
    Public Sub ItemMain()
        ItemMove()
        ItemDraw()
    End Sub
    Public Sub ItemMove()
        Dim i As Integer
        For i = 0 To 99
            If oItem(i) IsNot Nothing Then
                ' Items fall 2 px per frame and are dropped once Out reports 1.
                oItem(i).Move(0, 2)
                If oItem(i).Out = 1 Then oItem(i) = Nothing
            End If
        Next i

    End Sub
    Public Sub ItemDraw()
        Dim i As Integer
        For i = 0 To 99
            If oItem(i) IsNot Nothing Then
                oItem(i).Draw()
            End If
        Next i
    End Sub
    Public Sub GetItem(pID As Integer)
        ' Kinds 0 and 1 score 100 and 500 and count a jewel. Kinds 2 to 4 act only while the
        ' heroine exists, and kind 2 plays no sound.
        Select Case oItem(pID).Kind
            Case 0
                DX.PlaySoundMem(hSJuel, 1)
                vGetJuel += 1
                oScore.GainScore(100)
            Case 1
                DX.PlaySoundMem(hSJuel, 1)
                vGetJuel += 1
                oScore.GainScore(500)
            Case 2
                If Not oGirl Is Nothing Then oGirl.PowerUp()
            Case 3 '残機
                If Not oGirl Is Nothing Then
                    DX.PlaySoundMem(hSPow, 1)
                    oGirl.GainBomb(1)
                End If
            Case 4 '残機
                If Not oGirl Is Nothing Then
                    DX.PlaySoundMem(hSPow, 1)
                    oGirl.GainHP(1)
                End If

        End Select
        ' The slot is cleared for every kind, including unknown ones and kinds skipped because the
        ' heroine was gone.
        oItem(pID) = Nothing
    End Sub
End Module
