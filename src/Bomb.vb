Imports DxLibDLL.DX
''' <summary>
''' The heroine's quick bomb (BOMB_QUICK) or burst magic (BOMB_CHARGE). Each lasts 60 frames, while
''' she is invincible and BombMain hits every enemy once a frame: 1 damage for the quick bomb, 3 for
''' the burst.
''' </summary>
Public Class Bomb

    Private Const BOMB_TIME As Integer = 60
    Private fDamage As Integer
    Private fTime As Integer

    Public Sub New(pKind As Integer)
        fTime = BOMB_TIME
        If pKind = BOMB_CHARGE Then
            fDamage = 3
            PlaySoundMem(hSBombB, DX_PLAYTYPE_BACK)
        Else
            fDamage = 1
            PlaySoundMem(hSBombQ, DX_PLAYTYPE_BACK)
        End If
        oGirl.SetInvinsible(BOMB_TIME)
    End Sub

    ''' <summary>
    ''' Counts one frame down; 1 once the bomb's time is up.
    ''' </summary>
    Public Function BombCount() As Integer
        fTime -= 1
        If fTime <= 0 Then
            Return 1
        End If
        Return 0
    End Function

    Public ReadOnly Property Damage() As Integer
        Get
            Return fDamage
        End Get
    End Property

End Class
