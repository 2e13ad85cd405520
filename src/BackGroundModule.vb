Imports DxLibDLL.DX
Module BackGroundModule
    Public Sub DrawBack()
        Dim i As Integer

        ' Five 95-pixel strips are drawn, and hBack(0) lands at the bottom.
        For i = 0 To 4 'n列目
            DxLibDLL.DX.DrawGraph(SCREEN_X, i * 95 - vScroll Mod 95, hBack(4 - i), 0)


        Next

        ' vScroll is also the stage's progress and keeps counting; only the strips' offset wraps,
        ' at one strip height (0 to 94).
        vScroll += 1
    End Sub

End Module
