' Measures and caps the frame rate. Call Update and then Wait once per frame; Draw shows the last
' measured rate.
Imports DxLibDLL
Public Class FPS
    Private Const N As Integer = 60
    Private Const FRAME_RATE As Integer = 60
    Private mStartTime As Integer = 0
    Private mCount As Integer = 0
    Private mFps As Double = 0

    Public Sub New()
    End Sub

    Public Sub Update()
        If (mCount = 0) Then
            mStartTime = DX.GetNowCount()
        End If
        If (mCount = N) Then
            Dim t As Integer = DX.GetNowCount()
            ' This averages over 60 frames: 60 frames in 1000 ms gives 1000 / (1000 / 60) = 60.0.
            mFps = 1000.0 / ((t - mStartTime) / N)
            mCount = 0
            mStartTime = t
        End If
        mCount = mCount + 1
    End Sub

    Public Sub Draw()
        DX.DrawString(485, 400, Format(mFps, "##0.0"), DX.GetColor(255, 255, 255))
    End Sub

    Public Sub Wait()
        Dim tookTime As Integer = DX.GetNowCount() - mStartTime
        ' Frame mCount is due mCount × 1000 / 60 ms after mStartTime, so at mCount 30 with 480 ms
        ' gone it sleeps 20 ms.
        Dim waitTime As Integer = CInt(mCount * 1000 / FRAME_RATE - tookTime)
        If (waitTime > 0) Then
            Threading.Thread.Sleep(waitTime)
        End If
    End Sub
End Class
