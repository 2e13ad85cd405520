' Base class for drawn objects. It holds a DxLib graph handle, a position, a size read from the
' graph whenever Handle is set, and an Out flag. Move adds a velocity, then checks the play area,
' x 160 to 480 and y 0 to 480. With Revise set to 1 it clamps the sprite inside that area, and
' crossing most edges sets Out. Nothing in this class clears Out once it is set.
Imports DxLibDLL.DX
Public Class Sprite
    Private fHandle As Integer 'ハンドル
    Private fX As Double
    Private fY As Double
    Private fW As Double
    Private fH As Double
    Private fHosei As Integer
    Private fOut As Integer '画面外に出た 

    Public Sub New()

    End Sub

    Public Sub Draw()
        DxLibDLL.DX.DrawGraph(fX, fY, fHandle, DxLibDLL.DX.TRUE)
    End Sub

    Public Sub Move(pVX As Double, pVY As Double)
        '移動後の補正はする場合としないものがあるから、画面からはみ出すよ！の判定のみにするか？
        fX += pVX
        fY += pVY
        ' At the left edge, Revise 1 clamps to x 160 and leaves Out unchanged; otherwise Out is
        ' set.
        If (fX < SCREEN_X) Then
            If (fHosei = 1) Then
                fX = SCREEN_X
            Else
                fOut = DTRUE
            End If
        End If
        ' The right, top and bottom edges set Out in both modes, and Revise only adds the clamp;
        ' for example, width 32 at x 470 gives 502 > 480, so Out is set and x becomes 448.
        If (fX + fW > SCREEN_X + SCREEN_W) Then

            fOut = DTRUE
            If (fHosei = 1) Then
                fX = SCREEN_X + SCREEN_W - fW
            End If
        End If

        If (fY < SCREEN_Y) Then
            fOut = DTRUE
            If (fHosei = 1) Then
                fY = SCREEN_Y 'レンジ外行動する場合は当たり判定めりこむのでだめ。
            End If
        End If
        If (fY + fH > SCREEN_Y + SCREEN_H) Then
            fOut = DTRUE
            If (fHosei = 1) Then
                fY = SCREEN_Y + SCREEN_H - fH
            End If
        End If
    End Sub

    Public Property Handle()
        Get
            Return fHandle
        End Get

        Set(value)
            fHandle = value
            Dim iTmpW, iTmpH As Integer
            ' Width and height are refreshed only here, so Move's right and bottom checks depend
            ' on Handle having been set first.
            GetGraphSize(fHandle, iTmpW, iTmpH)
            fW = iTmpW
            fH = iTmpH
        End Set
    End Property

    Public Property X()
        Get
            Return fX
        End Get

        Set(value)
            fX = value
        End Set
    End Property

    Public Property Y()
        Get
            Return fY
        End Get

        Set(value)
            fY = value
        End Set
    End Property

    Public ReadOnly Property Width()
        Get
            Return fW
        End Get

    End Property

    Public ReadOnly Property Height()
        Get
            Return fH
        End Get

    End Property

    Public Property Revise()
        Get
            Return fHosei
        End Get

        Set(value)
            fHosei = value
        End Set
    End Property

    Public ReadOnly Property Out()
        Get
            Return fOut
        End Get

    End Property

End Class
