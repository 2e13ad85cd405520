Imports DxLibDLL
Imports DxLibDLL.DX
''' <summary>
''' スタートアップフォーム
''' Main hides this form at startup; all drawing goes through DxLib.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' ウィンドウモードボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnWindow_Click(sender As Object, e As EventArgs) Handles btnWindow.Click
        ' WindowMode is set before Main is called: 1 here, 0 in the fullscreen handler.
        WindowMode = 1
        Call Main()
    End Sub

    ''' <summary>
    ''' フルスクリーンモードボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnFullScreen_Click(sender As Object, e As EventArgs) Handles btnFullScreen.Click
        WindowMode = 0
        Call Main()
    End Sub

    ''' <summary>
    ''' コンフィグモード起動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnConfig_Click(sender As Object, e As EventArgs) Handles btnConfig.Click
        frmConfig.ShowDialog()
    End Sub


    ''' <summary>
    ''' スタートアップロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        sTitle = "少女勇者の。"

        'コンフィグ初期化
        oConfig = New Config
        ' The ini file is read only when FileExists returns -1; any other result uses the defaults
        ' below.
        If FileExists("yuusyano.ini") = -1 Then
            Call ReadIni("yuusyano.ini")
        Else
            oConfig.ShowFPS = 0
            oConfig.AutoBomb = 0
            oConfig.ShowHit = 0

            ' The three button defaults are distinct single-bit values: 16, 32 and 64.
            oConfig.ChangeButton = 16
            oConfig.BombButton = 32
            oConfig.MagicButton = 64
        End If
    End Sub
End Class
