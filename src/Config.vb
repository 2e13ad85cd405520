''' <summary>
''' The settings kept in yuusyano.ini. The three buttons hold pad bits (16 to 2048), the others 0 or 1.
''' </summary>
Public Class Config
    Public Property ShowFPS As Integer
    Public Property AutoBomb As Integer
    Public Property ShowHit As Integer
    Public Property ChangeButton As Integer
    Public Property BombButton As Integer
    Public Property MagicButton As Integer
End Class
