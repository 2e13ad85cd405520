Module BombModule
    ''' <summary>
    ''' The effect is drawn over the field's background, under the enemies and the heroine. A kill
    ''' by the bomb pays no MP (DamageEnemy with pBom 1).
    ''' </summary>
    Public Sub BombMain()
        Dim j As Integer

        If oBomb Is Nothing Then Exit Sub

        DxLibDLL.DX.DrawGraph(SCREEN_X, SCREEN_Y, hBombEffect, DxLibDLL.DX.TRUE)
        For j = 0 To ENEMIES_MAX - 1
            If oEnemy(j) IsNot Nothing Then
                DamageEnemy(j, oBomb.Damage, 1)
            End If
        Next

        If oBomb.BombCount() = 1 Then
            oBomb = Nothing
        End If
    End Sub

End Module
