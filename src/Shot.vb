''' <summary>
''' A player bullet whose type, 0 for normal or 1 for laser, picks its image from hShot, its attack
''' power (2 or 1) and its speed (SHOT_SPEED 4 or LASER_SPEED 6). The angle is converted by Radian
''' and split into fixed per-frame X and Y steps, which ShotMove passes to Sprite.Move. Any other
''' type value fails on the array lookups.
''' </summary>
Public Class Shot
    Inherits Sprite

    Private fShotType As Integer
    Private fAP As Integer
    Private fVX As Double
    Private fVY As Double

    Public Sub New(pShotType As Integer, pX As Double, pY As Double, pAngle As Double)
        Dim rad As Double
        '弾の種類ごとに設定
        Dim aSpeed() As Double = New Double(1) {} 'Shotのスピードを入れる配列(2つ)
        Dim aAP() As Integer = New Integer() {2, 1}
        aSpeed(SHOT_NORMAL) = SHOT_SPEED
        aSpeed(SHOT_LASER) = LASER_SPEED
        fShotType = pShotType
        fAP = aAP(fShotType)
        Handle() = hShot(pShotType)
        X() = pX
        Y() = pY
        '角度をラジアンに変換する
        rad = Radian(pAngle) '関数作ったよ。
        fVX = Math.Cos(rad) * aSpeed(fShotType)
        fVY = Math.Sin(rad) * aSpeed(fShotType)

    End Sub

    Public Sub ShotMove()
        Move(fVX, fVY)
    End Sub

    Public ReadOnly Property Type() As Object
        Get
            Return fShotType
        End Get
    End Property

    Public ReadOnly Property AP() As Object
        Get
            Return fAP
        End Get
    End Property

End Class
