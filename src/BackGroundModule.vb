Imports DxLibDLL.DX
Module BackGroundModule
    Public Sub DrawBack()
        Dim i As Integer

        ' Five 95-pixel strips are drawn, and hBack(0) lands at the bottom.
        For i = 0 To 4 'n列目
            DxLibDLL.DX.DrawGraph(160, i * 95 - vScroll, hBack(4 - i), 0)


        Next

        vScroll += 1
        ' The offset wraps at one strip height, so it stays 0 to 94.
        If (vScroll >= 95) Then
            vScroll = 0
        End If
    End Sub

End Module
