' An explosion sprite drawn centred at X, Y by DrawRotaGraph, its scale growing from 0 by 0.05 per
' frame while it drifts down 1 pixel each frame.
Imports DxLibDLL.DX
Public Class Vanishing
    Inherits Sprite
    Private fVX As Integer
    Private fVY As Integer
    Private fSize As Integer
    Private fSizeRate As Double
    Private fErase As Integer



    Public Sub New(pX As Integer, pY As Integer, pSize As Integer)
        fSize = pSize

        Handle = hVanish(fSize)
        X = pX
        Y = pY
        fErase = 0
    End Sub

    Public Sub VanishDraw()
        DxLibDLL.DX.DrawRotaGraph(X, Y, fSizeRate / 100, 0, Handle, 1)
        fSizeRate += 5
        ' fSizeRate starts at 0, so the 20th call reaches 100 and sets beErase.
        If (fSizeRate >= 100) Then
            fErase = 1
        End If

        Move(0, 1)
    End Sub

    Public ReadOnly Property beErase() As Integer
        Get
            Return fErase
        End Get
    End Property
End Class
