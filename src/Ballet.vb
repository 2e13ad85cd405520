''' <summary>
''' An enemy bullet. pAim tells how pAngle is read: AIM_ANGLE in degrees, AIM_RADIAN in radians,
''' and AIM_AIMING ignores it and flies straight at the heroine from pX, pY.
''' </summary>
Public Class Ballet
    Inherits Sprite

    Private fVX As Double
    Private fVY As Double

    Public Sub New(pX As Double, pY As Double, pAim As Integer, pAngle As Double)
        Dim rad As Double

        Handle() = hBallet
        X() = pX
        Y() = pY
        ' Not clamped, so a bullet that leaves the field gets Out.
        Revise() = 0
        Select Case pAim
            Case AIM_ANGLE
                rad = Radian(pAngle)
            Case AIM_AIMING
                rad = BalletAtan2b(pX, pY)
            Case Else
                rad = pAngle
        End Select
        fVX = Math.Cos(rad) * BALLET_SPEED
        fVY = Math.Sin(rad) * BALLET_SPEED

    End Sub

    Public Sub BalletMove()
        Move(fVX, fVY)
    End Sub

End Class
