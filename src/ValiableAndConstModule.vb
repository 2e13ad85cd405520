''' <summary>
''' Holds the game's shared constants and globals. They cover the play area (x from 160 for 320
''' pixels, 480 high), integer flags DTRUE and DFALSE, the Func state codes, speeds and pool sizes,
''' and the kind codes for items, explosions, bombs and enemy classes. It also holds the graph and
''' sound handles that ImageLoad fills, and the single objects and counters every module reads. Each
''' object pool is declared with its MAX as the upper bound, so it has MAX + 1 slots. Locate is the
''' rectangle the hit checks receive.
''' </summary>
Module ValiableAndConstModule

    'Constantで固定値管理
    'Window系
    Public WindowMode As Integer 'Windowモード初期値。vbの型に直してある　dx_windowMode_FULL = trueだから。
    Public sTitle As String 'Windowのタイトルを固定
    Public Func As Integer '処理機能の管理

    '画面サイズ
    Public Const SCREEN_X As Integer = 160
    Public Const SCREEN_Y As Integer = 0
    Public Const SCREEN_W As Integer = 320
    Public Const SCREEN_H As Integer = 480

    'Bool
    Public Const DTRUE As Integer = 1 'DXでのBoolは0がFalseってな。
    Public Const DFALSE As Integer = 0

    Public Const FUNC_INIT As Integer = 0 '〇初期化
    Public Const FUNC_TITLE As Integer = 100 'タイトル画面
    Public Const FUNC_PLAYINIT As Integer = 150 '始める準備
    Public Const FUNC_MAIN As Integer = 200 'メイン処理
    Public Const FUNC_CLEAR As Integer = 250 'クリア
    Public Const FUNC_GAMEOVER As Integer = 300 'ゲームオーバー
    Public Const FUNC_QUIT As Integer = 400 '終了

    Public Const GIRL_SPEED As Integer = 3
    Public Const SHOT_SPEED As Integer = 4
    Public Const LASER_SPEED As Integer = 6
    Public Const AIRENEMY_SPEED As Integer = 3
    Public Const GROUNDENEMY_SPEED As Integer = 1
    Public Const BALLET_SPEED As Integer = 3
    Public Const SHOTS_MAX As Integer = 100
    Public Const ENEMIES_MAX As Integer = 100
    Public Const MISOS_MAX As Integer = 3
    Public Const BALLETS_MAX As Integer = 500
    Public Const VANISH_MAX As Integer = 100
    Public Const ITEMS_MAX As Integer = 100

    Public Const SHOT_NORMAL As Integer = 0
    Public Const SHOT_LASER As Integer = 1

    Public Const CHARGE_MAX As Integer = 1000
    Public Const BAR_MAX As Integer = 100


    Public Const KIND_AIR As Integer = 0
    Public Const KIND_GROUND As Integer = 1
    '敵の階級
    Public Const CLASS_ZAKO As Integer = 0
    Public Const CLASS_MIDZAKO As Integer = 1
    Public Const CLASS_MIDBOSS As Integer = 2
    Public Const CLASS_MAINBOSS As Integer = 3

    Public Enum EnemyClassEnum
        Zako = CLASS_ZAKO
        BigZako = CLASS_MIDZAKO
        Midboss = CLASS_MIDBOSS
        Mainboss = CLASS_MAINBOSS
    End Enum

    Public Const ITEM_SCORES As Integer = 0
    Public Const ITEM_SCOREL As Integer = 1
    Public Const ITEM_POW As Integer = 2
    Public Const ITEM_BOMB As Integer = 3
    Public Const ITEM_HP As Integer = 4

    Public Enum ItemEnum
        Juel = ITEM_SCORES
        BigJuel = ITEM_SCOREL
        SmallBullet = ITEM_POW
        BigBullet = ITEM_BOMB
        LifePot = ITEM_HP
    End Enum

    Public Const AIM_ANGLE As Integer = 0
    Public Const AIM_RADIAN As Integer = 1
    Public Const AIM_AIMING As Integer = 2

    Public Const VANISH_SMALL As Integer = 0
    Public Const VANISH_MIDDLE As Integer = 1
    Public Const VANISH_LARGE As Integer = 2

    'bomb
    Public Const BOMB_AUTOBOMB As Integer = 0
    Public Const BOMB_QUICK As Integer = 1
    Public Const BOMB_CHARGE As Integer = 2


    'データ宣言

    '画像ハンドル
    Public hBack(4) As Integer
    Public hGirl As Integer
    Public hShot(1) As Integer
    Public hEnemy(13) As Integer
    Public hBallet As Integer
    Public hVanish(2) As Integer
    Public hItem(4) As Integer
    Public hHP As Integer
    Public hBombG As Integer
    Public hTitle As Integer
    Public hRENVETIX As Integer
    Public hClear As Integer
    Public hGameOver As Integer
    Public hBombEffect As Integer

    'BGM,SE関連
    Public hSTitle As Integer
    Public hSBGM As Integer
    Public hSBoss As Integer
    Public hSClear As Integer

    Public hSShot As Integer
    Public hSLaser As Integer
    Public hSJuel As Integer
    Public hSPow As Integer
    Public hSBangS As Integer
    Public hSBangB As Integer
    Public hSBombQ As Integer
    Public hSBombB As Integer
    Public hSDamage As Integer
    Public hSDown As Integer
    Public hSCharge As Integer


    'オブジェクト
    Public oFps As FPS
    Public oGirl As Girl
    Public oGirlVanish As Vanishing
    Public oConfig As Config
    Public oKey As Key
    Public oScore As Score
    Public oBomb As Bomb

    'ゲーム変数
    Public vFPS As Integer
    Public vScroll As Integer
    Public vRankLev As Integer
    Public vRankPnt As Integer
    Public vDropCnt As Integer
    Public vLoop As Integer
    Public vStage As Integer
    Public vFade As Integer
    Public vBossFlag As Integer
    Public vBossID As Integer
    Public vNonDamage As Integer
    Public vDropJuel As Integer
    Public vGetJuel As Integer
    Public vChargeUse As Integer
    Public vUseBomb As Integer


    Public oShot(SHOTS_MAX) As Shot
    Public oEnemy(ENEMIES_MAX) As Enemy
    Public oBallet(BALLETS_MAX) As Ballet
    Public oVanish(VANISH_MAX) As Vanishing
    Public oItem(ITEMS_MAX) As Item

    Public Structure Locate
        Dim X As Double
        Dim Y As Double
        Dim W As Double
        Dim H As Double
    End Structure


End Module
