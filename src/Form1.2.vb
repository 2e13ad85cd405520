''' <summary>
''' Main hides this form at startup; all drawing goes through DxLib.
''' </summary>
Public Class Form1

End Class
