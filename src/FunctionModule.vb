''' <summary>
''' Shared helpers for the game. Slot finders return the first empty index in each object pool.
''' Angle and random-number math uses the DxLib generator. ReadIni and WriteIni load and save the
''' player settings in oConfig through the same six keys. A slot counts as used only once it stops
''' being Nothing, so a caller must fill the index it gets before asking again.
''' </summary>
Module FunctionModule

    Public Function ShotID() As Integer

        Dim i As Integer

        ' Scans from 0 and returns the first slot that is Nothing, or -1 when all SHOTS_MAX slots
        ' are taken; the finders below follow the same rule for their own pools.
        ShotID = -1
        For i = 0 To SHOTS_MAX - 1
            If oShot(i) Is Nothing Then
                ShotID = i
                Exit For
            End If
        Next

    End Function

    Public Function EnemyID() As Integer

        Dim i As Integer

        EnemyID = -1
        For i = 0 To ENEMIES_MAX - 1
            If oEnemy(i) Is Nothing Then
                EnemyID = i
                Exit For
            End If
        Next

    End Function

    Public Function BalletID() As Integer

        Dim i As Integer

        BalletID = -1
        For i = 0 To BALLETS_MAX - 1
            If oBallet(i) Is Nothing Then
                BalletID = i
                Exit For
            End If
        Next

    End Function

    Public Function VanishID() As Integer

        Dim i As Integer

        VanishID = -1
        For i = 0 To VANISH_MAX - 1
            If oVanish(i) Is Nothing Then
                VanishID = i
                Exit For
            End If
        Next

    End Function

    Public Function ItemID() As Integer

        Dim i As Integer

        ItemID = -1
        For i = 0 To ITEMS_MAX - 1
            If oItem(i) Is Nothing Then
                ItemID = i
                Exit For
            End If
        Next

    End Function

    Public Function Radian(ByVal inAngle As Integer) As Double
        ' Scales an integer angle by a fixed factor; 180 gives about 3.14157.
        Return 0.01745316666666667 * inAngle
    End Function

    Public Function BalletAtan2(ByVal pObj As Sprite) As Object

        Dim dX As Double
        Dim dY As Double

        dX = oGirl.X + oGirl.Width / 2
        dY = oGirl.Y + oGirl.Height / 2

        ' Angle in radians, from -pi to pi, pointing from the object's X, Y toward the centre of
        ' oGirl, so oGirl must already exist.
        Return Math.Atan2(dY - pObj.Y, dX - pObj.X)

    End Function

    Public Function BalletAtan2b(ByVal pX As Double, ByVal pY As Double) As Object

        Dim dX As Double
        Dim dY As Double

        dX = oGirl.X + oGirl.Width / 2
        dY = oGirl.Y + oGirl.Height / 2

        Return Math.Atan2(dY - pY, dX - pX)

    End Function

    Public Function RndAngle(ByVal pAng As Double) As Double
        ' Spreads evenly from -pAng to pAng as Rand goes from 0 to 10000; for pAng 0.5 and a draw
        ' of 2500 the result is -0.5 + 0.25 = -0.25.
        Return -pAng + pAng * 2 * Rand(10000) / 10000
    End Function

    Public Function Rand(ByVal pValue As Integer) As Integer
        Return DxLibDLL.DX.GetRand(pValue)
    End Function

    Public Function FileExists(ByVal pFileName As String) As Integer
        ' CInt turns True into -1 and False into 0, so callers should test the result against 0,
        ' not 1.
        Return CInt(System.IO.File.Exists(Application.StartupPath & "\" & pFileName))
    End Function

    Public Sub ReadIni(ByVal pFileName As String)

        Dim oIni As EasyIni.EasyIni
        ' The path is relative to the startup folder, and both methods use the same section name.
        Dim strPath As String = Application.StartupPath & "\" & pFileName

        oIni = New EasyIni.EasyIni(strPath)
        oIni.INIAppName = "Yuusyano"

        With oConfig
            .ShowFPS = oIni.EasyGetVal("SHOW_FPS")
            .AutoBomb = oIni.EasyGetVal("AUTOBOMB")
            .ShowHit = oIni.EasyGetVal("SHOW_HIT")
            .ChangeButton = oIni.EasyGetVal("CHANGE")
            .BombButton = oIni.EasyGetVal("BOMB")
            .MagicButton = oIni.EasyGetVal("BURST")
        End With

        oIni = Nothing

    End Sub

    Public Sub WriteIni(ByVal pFileName As String)

        Dim strPath As String = Application.StartupPath & "\" & pFileName
        Dim oIni As New EasyIni.EasyIni(strPath) With {.INIAppName = "Yuusyano"}

        With oConfig
            oIni.EasySetVal("SHOW_FPS", .ShowFPS)
            oIni.EasySetVal("AUTOBOMB", .AutoBomb)
            oIni.EasySetVal("SHOW_HIT", .ShowHit)
            oIni.EasySetVal("CHANGE", .ChangeButton)
            oIni.EasySetVal("BOMB", .BombButton)
            oIni.EasySetVal("BURST", .MagicButton)
        End With

    End Sub

End Module
