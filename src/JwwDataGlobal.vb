' Holds the in-memory model of a drawing. A JwwData value bundles a file name, a Header of
' drawing-wide settings and DrawData, whose DataSet keeps one array per element kind plus a
' DrawOrder list giving the sequence across kinds. Arrays are used from index 1 with slot 0 left
' empty, so each count equals the array's upper bound, and Initialize must run before anything
' else touches the arrays. The module routines add, delete, clear and combine elements while
' keeping each DrawOrder entry's kind code and 1-based index in step with the arrays. Other
' helpers map pen colours to standard ones, combine layer states, step serial counters and name
' temporary files.
Option Explicit On

Module JwwDataGlobal
    '================================================================================
    'クラス名  ：JwwDataGlobal
    '
    '処理      ：JWWデータ取り扱い用モジュール
    '
    'クラス階層：
    '
    '補足説明  ：
    '
    '備考      ：
    '
    '================================================================================

#Region "定数宣言"
#Region "  パブリック定数  "
    '円周率
    Public Const PAI As Double = 3.14159265358979
    ' 度数法→弧度法
    Public Const RAD_CHANGE As Double = 0.017453292519943278
    ''' <summary>
    ''' Two pi, a full turn in radians. PAI0R5 below is a quarter turn and PAI1R5 three quarters, so
    ''' 90 times RAD_CHANGE gives PAI0R5.
    ''' </summary>
    Public Const PAI2 As Double = 6.28318530717958
    '2分パイ
    Public Const PAI0R5 As Double = 1.570796326794895
    Public Const PAI1R5 As Double = 4.712388980384685

    Public Const ZERO As Double = 0.00001

    ''' <summary>
    ''' Element-kind codes stored in DrawOrder.intDataType. Each Add routine passes its own code to
    ''' AddDataOrder, and ComBineDataSet, ClearTypeData and DeleteDrawOrder branch on them. In
    ''' ComBineDataSet a code outside 1 to 7 matches no Case: the entry is still copied, but its
    ''' index is not shifted and no element is copied with it.
    ''' </summary>
    Public Const DATA_LINE As Integer = 1
    Public Const DATA_CIRCLE As Integer = 2
    Public Const DATA_DOT As Integer = 3
    Public Const DATA_TEXT As Integer = 4
    Public Const DATA_SOLID As Integer = 5
    Public Const DATA_MEASURE As Integer = 6
    Public Const DATA_BLOCK As Integer = 7

#End Region
#End Region

    '＝＝＝＝構造体＝＝＝＝

    '''' <summary> JWWデータ保存用  </summary>
    Public Structure JwwData
        Dim strFileName As String
        Dim udtHeader As Header
        Dim udtDrawData As DrawData

        ''' <summary>
        ''' Must run before the value is used. Header.Initialize allocates the fixed-size setting
        ''' arrays and loads defaults, and DrawData.Initialize gives every element array only the
        ''' unused slot 0, so all counts read as zero.
        ''' </summary>
        Public Sub Initialize()
            strFileName = ""
            udtHeader.Initialize()
            udtDrawData.Initialize()
        End Sub

    End Structure

    Public Structure DrawData
        ''' <summary>
        ''' Top-level elements of the drawing. udtListData entries each carry their own attribute
        ''' and nested DataSet, and ChangeJwwDataStandardColor walks them from index 1, keeping the
        ''' slot-0 convention.
        ''' </summary>
        Dim udtDataSet As DataSet
        Dim udtListData() As ListData
        Dim intListIndex() As Integer
        Dim udtImageData() As ImageData

        ''' <summary>
        ''' Each array gets upper bound 0, the empty state under the 1-based convention. ReDim
        ''' without Preserve discards any earlier contents, so calling this on a filled drawing
        ''' clears it.
        ''' </summary>
        Public Sub Initialize()
            udtDataSet.Initialize(0)
            ReDim udtListData(0)
            ReDim intListIndex(0)
            ReDim udtImageData(0)
        End Sub
    End Structure

    ''' <summary>
    ''' Drawing-wide settings; the byte sizes in the trailing comments describe each field. The
    ''' arrays are declared without bounds and stay Nothing until Initialize runs, so ClearHeader,
    ''' ClearLayer, CopyLayer, JudgeLayer and GetStandardPenColor all fail on a Header that has not
    ''' been initialized.
    ''' </summary>
    Public Structure Header
        Public strJwwFile As String            '4 Byte + 8 Byte (JWWファイル)
        Public intVer As Integer                '4               (バージョン)
        Public strMemo As String                '256             (メモ128)256
        Public intZumenSize As Integer          '4               (図面サイズ)
        Public intSunpou1 As Integer            '4               (寸法１)
        Public intSunpou2 As Integer            '4               (寸法２)
        Public intSunpou3 As Integer            '4               (寸法３)
        Public intSunpou4 As Integer            '4               (寸法４)
        Public intSunpou5 As Integer            '4               (寸法５)
        Public intWriteGlay As Integer          '4               (作成レイヤグループ)
        ''' <summary>
        ''' Sixteen group states, indices 0 to 15, paired with intLay(group, layer). JudgeLayer ANDs
        ''' a group state with a layer state, and ClearLayer starts group 0 at 3 and every other
        ''' group at 2.
        ''' </summary>
        Public intGlay() As Integer             '64              (レイヤグループ状態)
        Public intWriteLay() As Integer         '64              (レイヤ状態)
        ''' <summary>
        ''' Per-group scale, reset to 1.0 for every group by ClearLayer and copied with the other
        ''' layer tables by CopyLayer.
        ''' </summary>
        Public dblScale() As Double             '128             (レイヤグループ尺度)
        Public intGlayProtect() As Integer      '64              (レイヤグループロック状態)
        ''' <summary>
        ''' Layer states indexed first by group and then by layer, 16 by 16 after Initialize. Layer
        ''' 0 of each group starts at 3 and the others at 2; Attribute.shtGLayer and shtLayer select
        ''' an entry.
        ''' </summary>
        Public intLay(,) As Integer             '1024            (レイヤ状態)
        Public intLayProtect(,) As Integer      '1024            (レイヤ状態 ロック・・対応版で追加)
        Public intMaxDrawWid As Integer         '4               (最大直線記録数)
        Public dblPrtGentenX As Double          '8               (印刷原点)
        Public dblPrtGentenY As Double          '8               (印刷原点)
        Public dblPrtBairitsu As Double         '8               (印刷倍率)
        Public intPrtSet As Integer             '4               (印刷見当)
        Public intMemoriMode As Integer         '4               (目盛モード)
        Public dblMemoriHyoujiMin As Double     '8               (目盛表示最小実長)
        Public dblMemoriX As Double             '8               (目盛ピッチX)
        Public dblMemoriY As Double             '8               (目盛ピッチY)
        Public dblMemoriKijunTenX As Double     '8               (目盛基準点X)
        Public dblMemoriKijunTenY As Double     '8               (目盛基準点Y)
        ''' <summary>
        ''' Layer names by group and layer, emptied by ClearLayer and copied by CopyLayer together
        ''' with intLay and intLayProtect.
        ''' </summary>
        Public strLayName(,) As String          '4352            (レイヤ名)
        Public strGLayName() As String          '272             (レイヤグループ名)
        Public dblKageLevel As Double           '8               (陰を全て作る 高さ)
        Public dblKageIdo As Double             '8               (陰を全て作る 位置)
        Public intKage9_15JiFlg As Integer      '4               (陰 ９用と１５用フラグ   Ver 4.00)
        Public dblKabeKageLevel As Double       '8               (壁厚を全て作る 陰 距離Ver 4.00)
        Public dblTenkuuZuLeve As Double        '8               (天空図　レベル  ver4.00)
        Public dblTenkuuZuEnkoR As Double       '8               (天空図　円弧半径  ver4.00)
        Public intMMTani3D As Integer           '4               (MM単位系 3D)
        Public dblBairitsu As Double            '8               (倍率)
        Public dblDPGentenX As Double           '8               (DPでの中心位置)
        Public dblDPGentenY As Double           '8               (DPでの中心位置)
        Public dblHanniBairitsu As Double       '8               (範囲での倍率)
        Public dblDPHanniGentenX As Double      '8               (DPでの中心位置)
        Public dblDPHanniGentenY As Double      '8               (DPでの中心位置)
        ''' <summary>
        ''' These four jump tables have bounds 0 to 8, but ClearHeader fills only slots 1 to 8, so
        ''' slot 0 keeps the zero left by ReDim.
        ''' </summary>
        Public dblZoomJumpBairitsu() As Double  '72              (指示ジャンプの相対座標の倍率)
        Public dblDPZoomJumpGentenX() As Double     '72              (ジャンプの中心位置)
        Public dblDPZoomJumpGentenY() As Double     '72              (ジャンプの中心位置)
        Public intZoomJumpGLay() As Integer     '36              (ジャンプの時のグループ)
        Public dblMojiBG As Double              '8               (文字枠・文字の白抜き)
        Public intMojiBG As Integer             '4               (文字枠・文字の白抜き)
        Public dblFukusenSuuchi() As Double     '80              (複線の基準値)
        Public dblRyoygawaFukusenTomeDe As Double    '8         (両側複線止め出し量)
        ''' <summary>
        ''' Screen colours built with RGB, so red sits in the low byte, green in the next byte and
        ''' blue in the third. Valid indices are 0 to 356. GetStandardPenColor compares against
        ''' entries 1 to 8, treats entry 0 specially, and looks up any other pen number here.
        ''' </summary>
        Public intPenColor() As Integer         '2856            (カラーテーブル)
        Public intPenWidth() As Integer         '2856            (カラー線幅)
        Public strUDColorName() As String       '257             (ユーザー定義カラー名称)
        Public intPrtPenColor() As Integer      '2856            (印刷カラーテーブル)
        Public intPrtPenWidth() As Integer      '2856            (印刷制限線幅)
        Public dblPrtTenHankei() As Double      '2856            (印刷点半径)
        ''' <summary>
        ''' Indexed 0 to 62. ClearHeader stores each pattern as a signed 32-bit value, with
        ''' companion entries at the same index in intTokushuSenUintDot, intTokushuSenPich and
        ''' intPrtTokushuSenPich, or in intRandSenWide and intPrtRandSenWide for indices 11 to 15.
        ''' </summary>
        Public intLType() As Integer            '252             (線種メニュー割当)
        Public intTokushuSenUintDot() As Integer      '252       (特殊線の内部持ち)
        Public intTokushuSenPich() As Integer       '252         (特殊線の内部持ち間隔実寸)
        Public intPrtTokushuSenPich() As Integer    '252         (印刷特殊線間隔実寸)
        Public intRandSenWide() As Integer       '80             (配点線の幅)
        Public intPrtRandSenWide() As Integer    '80             (印刷配点線の幅)
        Public strUDLTypeName() As String       '4128            (ユーザー定義線種名称)
        Public intUDLTypeSegment() As Integer   '132             (ユーザー定義線種線分数)
        ''' <summary>
        ''' One row per user-defined type, 0 to 32, with columns 0 to 10. ClearHeader fills each row
        ''' from column 1 upward and never writes column 0.
        ''' </summary>
        Public dblUDLTypePitch(,) As Double     '2624            (ユーザー定義線種ピッチ)
        Public intDrawGamenTen As Integer       '4               (描画→画面で点)
        Public intDrawPrtTen As Integer         '4               (描画→印刷で点)
        Public intBitMapFirstDraw As Integer    '4               (ビットマップを最初から描画する)
        Public intGyakuDraw As Integer         '4               (逆順表示)
        Public intGyakuSearch As Integer        '4               (逆順検索)
        Public intColorPrint As Integer         '4               (カラー印刷)
        Public intLayJunPrint As Integer        '4               (    レイヤー順印刷)
        Public intColJunPrint As Integer        '4               (    色番順印刷)
        Public intPrtRenzoku As Integer         '4               (    連続印刷)
        Public intPrtKyoutuuGray As Integer     '4               (    共通モノクロームGray)
        Public intPrtDispOnlyNonDraw As Integer '4               (    表示したレイヤのみ印刷)
        Public intDrawTime As Integer           '4               (描画時間表示)
        Public intEyeInit As Integer            '4               (視点移動 初期化)
        Public intEye_H_Ichi_1 As Integer       '4               (アイレベル・目の高さ)
        Public intEye_H_Ichi_2 As Integer      '4               (アイレベル・目の高さ)
        Public intEye_H_Ichi_3 As Integer       '4               (アイレベル・目の高さ)
        Public dblEye_Z_Ichi_1 As Double        '8               (アイレベル・初期表示位置Ｚ)
        Public dblEye_Y_Ichi_1 As Double        '8               (アイレベル・初期表示位置Ｙ)
        Public dblEye_Z_Ichi_2 As Double        '8               (アイレベル・焦点位置Ｚ)
        Public dblEye_Y_Ichi_2 As Double        '8               (アイレベル・焦点位置Ｙ)
        Public dblEye_V_Ichi_3 As Double        '8               (アイレベル・視野角)
        Public dblSenNagasaSnpou As Double      '8               (寸法線長さ（寸法）)
        Public dblBoxSunpouX As Double          '8               (外枠寸法Ｘ)
        Public dblBoxSunpouY As Double          '8               (外枠寸法Ｙ)
        Public dblEnHankeiSunpou As Double      '8               (円弧半径寸法)
        Public intNinniColor As Integer         '4               (任意2点の色)
        Public intSolidColor As Integer         '4               (ソリッドの色)
        Public dblMojiX() As Double             '88              (基本文字設定情報(X倍率))
        Public dblMojiY() As Double             '88              (基本文字設定情報(Y倍率))
        Public dblMojiD() As Double             '88              (基本文字設定情報(間隔))
        Public intMojiCol() As Integer          '44              (基本文字設定情報(間隔))
        Public dblMojiSizeX As Double           '8               (文字の標準設定（文字印刷サイズX値）)
        Public dblMojiSizeY As Double           '8               (文字の標準設定（文字印刷サイズX値）)
        Public dblMojiKankaku As Double         '8               (文字の標準設定（文字印刷間隔Ｘ値）)
        Public intMojiColor As Integer          '4               (文字の標準設定（色　番　号）)
        Public intMojiShu As Integer            '4               (文字の標準設定（種　　　類）)
        Public dblMojiSeiriGyouKan As Double    '8               (文字の標準設定（文字整理行間）)
        Public dblMojiSeiriSuu As Double        '8               (文字の標準設定（文字整理数）)
        Public intMojiKijunZureOn As Integer    '4               (文字 基準点 原点表示　On/off　Ver4.00)
        Public dblMojiKijunZureX() As Double    '8               (文字 基準点 X横  Ver4.00)
        Public dblMojiKijunZureY() As Double    '8               (文字 基準点 Y横  Ver4.00)
        ''' <summary>
        ''' Sized 0 to 15 and 0 to 4 by Initialize; ClearHeader zeroes every slot of both.
        ''' </summary>
        Public intDummy() As Integer            '4               ダミー  (※２　ver4.01)
        Public dblDummy() As Double             '8               ダミー  (※２　ver4.01)
        '       '                                 Ｖｅｒ．４．００より追加
        '       '                                 ※２　　バージョンアップ（Ver4.01）の時は、
        '       '                                      ここに数量の多い配列を追加します。

        Public Sub Initialize()
            ' Each bound is an upper bound, so intGlay(15) gives 16 slots and intLay(15, 15) a 16
            ' by 16 table. These sizes match the 0 To 15 loops in ClearLayer, CopyLayer and
            ' JudgeLayer and the fixed index ranges in ClearHeader. Changing any bound here needs
            ' the same change in those loops.
            ReDim intGlay(15)
            ReDim intWriteLay(15)
            ReDim dblScale(15)
            ReDim intGlayProtect(15)
            ReDim intLay(15, 15)
            ReDim intLayProtect(15, 15)
            ReDim strLayName(15, 15)
            ReDim strGLayName(15)
            ReDim dblZoomJumpBairitsu(8)
            ReDim dblDPZoomJumpGentenX(8)
            ReDim dblDPZoomJumpGentenY(8)
            ReDim intZoomJumpGLay(8)
            ReDim dblFukusenSuuchi(9)
            ReDim intPenColor(356)
            ReDim intPenWidth(356)
            ReDim strUDColorName(256)
            ReDim intPrtPenColor(356)
            ReDim intPrtPenWidth(356)
            ReDim dblPrtTenHankei(356)
            ReDim intLType(62)
            ReDim intTokushuSenUintDot(62)
            ReDim intTokushuSenPich(62)
            ReDim intPrtTokushuSenPich(62)
            ReDim intRandSenWide(19)
            ReDim intPrtRandSenWide(19)
            ReDim strUDLTypeName(32)
            ReDim intUDLTypeSegment(32)
            ReDim dblUDLTypePitch(32, 10)
            ReDim dblMojiX(10)
            ReDim dblMojiY(10)
            ReDim dblMojiD(10)
            ReDim intMojiCol(10)
            ReDim dblMojiKijunZureX(2)
            ReDim dblMojiKijunZureY(2)
            ReDim intDummy(15)
            ReDim dblDummy(4)

            ' Both calls write into the arrays just allocated, so they must follow the ReDim
            ' block. ClearHeader loads the pen, line-type and text defaults; ClearLayer resets the
            ' layer tables.
            ClearHeader()
            ClearLayer()
        End Sub


        '*******************************************************************************
        '*    機能      : Sub   ClearHeader()                    (ヘッダー初期化)
        '*    返り値    :
        '*    機能説明  :
        '*    備考      :
        '*    履歴      : 1997/09/03
        '*    　　　　  : 2003/11/20
        '*******************************************************************************
        Public Sub ClearHeader()
            strJwwFile = "JwwData."                    '4 Byte + 8 Byte
            intVer = 600                                   '4
            strMemo = ""                                      '256, 128ＰＦ
            intZumenSize = 1                                   '4
            intSunpou1 = 2002111                           '4
            intSunpou2 = 5                                 '4
            intSunpou3 = 50150030                          '4
            intSunpou4 = 11000000                          '4
            intSunpou5 = 4100                              '4
            intMaxDrawWid = 100                                  '4
            dblPrtGentenX = 0#                                      '8
            dblPrtGentenY = 0#                                      '8
            dblPrtBairitsu = 1.0#                                '単位:ミリ※１１ Ver.3.53より    '8
            intPrtSet = 0                                                  '4
            intMemoriMode = 0                                  ' 0:目盛なし 1:目盛あり   '4
            dblMemoriHyoujiMin = 15.0#                                  '単位:ミリ※１１ Ver.3.53より    '8
            dblMemoriX = 5.0#                                        '単位:ミリ※１１ Ver.3.53より    '8
            dblMemoriY = 5.0#                                        '単位:ミリ※１１ Ver.3.53より    '8
            dblMemoriKijunTenX = 0#                                   '単位:ミリ※１１ Ver.3.53より    '8
            dblMemoriKijunTenY = 0#                                   '単位:ミリ※１１ Ver.3.53より    '8
            dblKageLevel = 1.5                                  '8
            dblKageIdo = 36.0#                                   '8
            intKage9_15JiFlg = 0                                    '4
            dblKabeKageLevel = 0.0#                                     '8
            dblTenkuuZuLeve = 0.0#                              '8
            dblTenkuuZuEnkoR = 50.0#                                    '8
            intMMTani3D = 0                                    '4
            dblBairitsu = 1.0#              '8
            dblDPGentenX = 1.0#             '8
            dblDPGentenY = 0.0#  '8
            dblHanniBairitsu = 1.0#         '8
            dblDPHanniGentenX = 0.0#  '8
            dblDPHanniGentenY = 0.0# '8
            Dim i As Integer
            ' Slots 1 to 8 get scale 1, origin 0 and group -1. Slot 0 of each jump table is
            ' outside this loop and stays 0.
            For i = 1 To 8
                dblZoomJumpBairitsu(i) = 1.0#                '8
                dblDPZoomJumpGentenX(i) = 0.0#                '8
                dblDPZoomJumpGentenY(i) = 0.0#                '8
                intZoomJumpGLay(i) = -1                                        '4
            Next
            dblMojiBG = 1.0#       '8
            intMojiBG = 1                                                '4
            ' Ten preset values, 100 to 5000, fill every slot of dblFukusenSuuchi (bounds 0 to 9).
            dblFukusenSuuchi(0) = 100.0#                '8
            dblFukusenSuuchi(1) = 200.0#                '8
            dblFukusenSuuchi(2) = 300.0#                '8
            dblFukusenSuuchi(3) = 400.0#                '8
            dblFukusenSuuchi(4) = 500.0#                '8
            dblFukusenSuuchi(5) = 1000.0#                '8
            dblFukusenSuuchi(6) = 2000.0#                '8
            dblFukusenSuuchi(7) = 3000.0#                '8
            dblFukusenSuuchi(8) = 4000.0#                '8
            dblFukusenSuuchi(9) = 5000.0#                '8
            dblRyoygawaFukusenTomeDe = 0.0#                         '8

            ' Pen widths are set only for 0 to 9 (width 1) and 100 to 356 (width 18 below).
            ' Indices 10 to 99 keep the 0 from ReDim.
            For i = 0 To 9
                intPenWidth(i) = 1                                      '4
            Next
            ' Colours 0 to 9 form the reference palette of GetStandardPenColor. Index 0 is the
            ' colour it inverts before matching, and 1 to 8 (1 to 6 when blnJWC is set) are the
            ' candidates it picks from.
            intPenColor(0) = RGB(255, 255, 255)                   '4     '白
            intPenColor(1) = RGB(0, 192, 192)                    '4     '水色
            intPenColor(2) = RGB(0, 0, 0)                      '4     '黒
            intPenColor(3) = RGB(104, 193, 0)                         '4
            intPenColor(4) = RGB(192, 192, 0)            '4
            intPenColor(5) = RGB(192, 0, 192)                         '4
            intPenColor(6) = RGB(0, 0, 255)                    '4     '青
            intPenColor(7) = RGB(0, 128, 128)        '4
            intPenColor(8) = RGB(255, 0, 128)                         '4
            intPenColor(9) = RGB(192, 192, 192)                         '4     '灰色
            For i = 100 To 356
                intPenWidth(i) = 18                               '4
            Next
            'Ver.2.38ＰＦで３８色から、８５色に変更されました。
            intPenColor(100) = RGB(0, 0, 0)
            intPenColor(101) = RGB(0, 0, 0)
            intPenColor(102) = RGB(255, 0, 0)
            intPenColor(103) = RGB(0, 255, 0)
            intPenColor(104) = RGB(0, 0, 255)
            intPenColor(105) = RGB(255, 255, 0)
            intPenColor(106) = RGB(255, 0, 255)
            intPenColor(107) = RGB(0, 255, 255)
            intPenColor(108) = RGB(255, 255, 255)
            intPenColor(109) = RGB(192, 0, 128)
            intPenColor(110) = RGB(192, 128, 64)
            intPenColor(111) = RGB(255, 128, 0)
            intPenColor(112) = RGB(128, 192, 128)
            intPenColor(113) = RGB(0, 128, 255)
            intPenColor(114) = RGB(128, 64, 255)
            intPenColor(115) = RGB(192, 192, 192)
            intPenColor(116) = RGB(128, 128, 128)
            ' After the explicit entries 100 to 116, indices 117 to 132 become light grey and 133
            ' to 356 become 0. RGB(0, 0, 0) also produces 0.
            For i = 117 To 132
                intPenColor(i) = RGB(192, 192, 192)                                 '4
            Next
            For i = 133 To 356                                     'Ver.2.38ＰＦで、追加された。
                intPenColor(i) = 0                                          '4
            Next
            ' Print palette for entries 0 to 9. For k = 1 to 8, entry k gets line width k. The
            ' point radius rises from 0.2 at entry 1 to 0.5 at entry 4 and stays 0.5 through 8.
            ' Entries 0 and 9 both use width 1 and radius 1.0.
            intPrtPenColor(0) = RGB(255, 255, 255)                   '4     '白
            intPrtPenWidth(0) = 1                           '4     '実線幅１
            dblPrtTenHankei(0) = 1.0#                               '4     '点半径１．０
            intPrtPenColor(1) = RGB(0, 255, 255)                         '4     'シアン
            intPrtPenWidth(1) = 1                           '4     '実線幅１
            dblPrtTenHankei(1) = 0.2                                '4     '点半径０．２
            intPrtPenColor(2) = RGB(0, 0, 0)                      '4     '黒
            intPrtPenWidth(2) = 2                            '4     '実線幅２
            dblPrtTenHankei(2) = 0.3                                '4     '点半径０．３
            intPrtPenColor(3) = RGB(0, 255, 0)                        '4     '緑
            intPrtPenWidth(3) = 3                           '4     '実線幅３
            dblPrtTenHankei(3) = 0.4                                '4     '点半径０．４
            intPrtPenColor(4) = RGB(255, 255, 0)                         '4     'イエロー
            intPrtPenWidth(4) = 4                           '4     '実線幅４
            dblPrtTenHankei(4) = 0.5                                '4     '点半径０．５
            intPrtPenColor(5) = RGB(255, 0, 255)                         '4     'マゼンダ
            intPrtPenWidth(5) = 5                           '4     '実線幅５
            dblPrtTenHankei(5) = 0.5                                '4     '点半径０．５
            intPrtPenColor(6) = RGB(0, 0, 255)                        '4     '青
            intPrtPenWidth(6) = 6                           '4     '実線幅６
            dblPrtTenHankei(6) = 0.5                                '4     '点半径０．５
            intPrtPenColor(7) = 8421376                      '4
            intPrtPenWidth(7) = 7                           '4     '実線幅７
            dblPrtTenHankei(7) = 0.5                                '4     '点半径０．５
            intPrtPenColor(8) = RGB(255, 0, 0)                      '4     '赤
            intPrtPenWidth(8) = 8                           '4     '実線幅８
            dblPrtTenHankei(8) = 0.5                                '4     '点半径０．５
            intPrtPenColor(9) = RGB(192, 192, 192)                         '4     '灰色
            intPrtPenWidth(9) = 1                           '4     '実線幅１
            dblPrtTenHankei(9) = 1.0#                               '4     '点半径１．０
            ' Name k matches pen colour 100 + k set above. For example, name 2 "red" goes with
            ' intPenColor(102) = RGB(255, 0, 0), and name 16 "darkgray" with RGB(128, 128, 128).
            ' Name 0 and names 17 to 256 stay empty.
            strUDColorName(0) = ""                                    '64
            strUDColorName(1) = "black"                               '64
            strUDColorName(2) = "red"                              '64
            strUDColorName(3) = "green"                            '64
            strUDColorName(4) = "blue"                             '64
            strUDColorName(5) = "yellow"                         '64
            strUDColorName(6) = "magenta"                                '64
            strUDColorName(7) = "cyan"                                 '64
            strUDColorName(8) = "white"                               '64
            strUDColorName(9) = "deeppink"                                 '64
            strUDColorName(10) = "brown"                                  '64
            strUDColorName(11) = "orange"                                '64
            strUDColorName(12) = "lightgreen"                          '64
            strUDColorName(13) = "lightblue"                         '64
            strUDColorName(14) = "lavender"                               '64
            strUDColorName(15) = "lightgray"                        '64
            strUDColorName(16) = "darkgray"                             '64
            For i = 17 To 256
                strUDColorName(i) = ""                                '16896
            Next
            ' Print widths and point radii for 100 to 356 are uniform, 18 and 0.18. The print
            ' colours that follow repeat the screen colours at the same indices, including grey
            ' for 117 to 132 and 0 for 133 to 356.
            For i = 100 To 356
                intPrtPenWidth(i) = 18                               '4
                dblPrtTenHankei(i) = 0.18#                               '4
            Next
            intPrtPenColor(100) = RGB(0, 0, 0)
            intPrtPenColor(101) = RGB(0, 0, 0)
            intPrtPenColor(102) = RGB(255, 0, 0)
            intPrtPenColor(103) = RGB(0, 255, 0)
            intPrtPenColor(104) = RGB(0, 0, 255)
            intPrtPenColor(105) = RGB(255, 255, 0)
            intPrtPenColor(106) = RGB(255, 0, 255)
            intPrtPenColor(107) = RGB(0, 255, 255)
            intPrtPenColor(108) = RGB(255, 255, 255)
            intPrtPenColor(109) = RGB(192, 0, 128)
            intPrtPenColor(110) = RGB(192, 128, 64)
            intPrtPenColor(111) = RGB(255, 128, 0)
            intPrtPenColor(112) = RGB(128, 192, 128)
            intPrtPenColor(113) = RGB(0, 128, 255)
            intPrtPenColor(114) = RGB(128, 64, 255)
            intPrtPenColor(115) = RGB(192, 192, 192)
            intPrtPenColor(116) = RGB(128, 128, 128)
            For i = 117 To 132
                intPrtPenColor(i) = RGB(192, 192, 192)                 '4
            Next
            For i = 133 To 356                                     '※２５白のみ追加。
                intPrtPenColor(i) = 0                                          '4
            Next

            ' Types 2 to 9 each get a pattern value, a unit of 4, 8, 16 or 32, a screen pitch of 1
            ' and a print pitch of 10. The pattern values are stored as given and are not computed
            ' anywhere here.
            intLType(2) = -1717986919                            '4
            intTokushuSenUintDot(2) = 4          '4
            intTokushuSenPich(2) = 1                 '4
            intPrtTokushuSenPich(2) = 10                  '4
            intLType(3) = -1010580541                          '4
            intTokushuSenUintDot(3) = 8          '4
            intTokushuSenPich(3) = 1                 '4
            intPrtTokushuSenPich(3) = 10                  '4
            intLType(4) = -404232217                          '4
            intTokushuSenUintDot(4) = 8          '4
            intTokushuSenPich(4) = 1                 '4
            intPrtTokushuSenPich(4) = 10                  '4
            intLType(5) = -106956385                             '4
            intTokushuSenUintDot(5) = 16          '4
            intTokushuSenPich(5) = 1                 '4
            intPrtTokushuSenPich(5) = 10                  '4
            intLType(6) = -417793                            '4
            intTokushuSenUintDot(6) = 32          '4
            intTokushuSenPich(6) = 1                 '4
            intPrtTokushuSenPich(6) = 10                  '4
            intLType(7) = -229641649                           '4
            intTokushuSenUintDot(7) = 16          '4
            intTokushuSenPich(7) = 1                 '4
            intPrtTokushuSenPich(7) = 10                  '4
            intLType(8) = -897025                            '4
            intTokushuSenUintDot(8) = 32          '4
            intTokushuSenPich(8) = 1                 '4
            intPrtTokushuSenPich(8) = 10                  '4
            intLType(9) = 572662306                            '4
            intTokushuSenUintDot(9) = 4          '4
            intTokushuSenPich(9) = 1                 '4
            intPrtTokushuSenPich(9) = 10                  '4

            ' Types 11 to 15 share one pattern value and differ only in width and pitch. Width is
            ' 1 for 11 and 12 and 2 for 13 to 15. Screen pitch runs 3 to 7 and print pitch 5, 10,
            ' 15, 20, 25. Their intTokushuSenUintDot entries are never set and stay 0.
            intLType(11) = -860703958
            intRandSenWide(11) = 1          '4
            intTokushuSenPich(11) = 3          '4
            intPrtRandSenWide(11) = 1         '4
            intPrtTokushuSenPich(11) = 5          '4
            intLType(12) = -860703958
            intRandSenWide(12) = 1          '4
            intTokushuSenPich(12) = 4          '4
            intPrtRandSenWide(12) = 1         '4
            intPrtTokushuSenPich(12) = 10          '4
            intLType(13) = -860703958
            intRandSenWide(13) = 2          '4
            intTokushuSenPich(13) = 5          '4
            intPrtRandSenWide(13) = 2         '4
            intPrtTokushuSenPich(13) = 15          '4
            intLType(14) = -860703958
            intRandSenWide(14) = 2          '4
            intTokushuSenPich(14) = 6          '4
            intPrtRandSenWide(14) = 2         '4
            intPrtTokushuSenPich(14) = 20          '4
            intLType(15) = -860703958
            intRandSenWide(15) = 2          '4
            intTokushuSenPich(15) = 7          '4
            intPrtRandSenWide(15) = 2        '4
            intPrtTokushuSenPich(15) = 25          '4

            ' Types 16 to 19 use unit 32, screen pitch 2 and print pitch 20. Type 19 doubles both,
            ' to 4 and 40. Type 16 reuses type 6's pattern value, and type 17 reuses type 8's.
            intLType(16) = -417793  '4
            intTokushuSenUintDot(16) = 32                 '4
            intTokushuSenPich(16) = 2                 '4
            intPrtTokushuSenPich(16) = 20                 '4

            intLType(17) = -897025
            intTokushuSenUintDot(17) = 32          '4
            intTokushuSenPich(17) = 2                 '4
            intPrtTokushuSenPich(17) = 20                  '4
            intLType(18) = -98305
            intTokushuSenUintDot(18) = 32          '4
            intTokushuSenPich(18) = 2                 '4
            intPrtTokushuSenPich(18) = 20                  '4
            intLType(19) = -98305                            '4
            intTokushuSenUintDot(19) = 32          '4
            intTokushuSenPich(19) = 4                 '4
            intPrtTokushuSenPich(19) = 40                  '4
            ' Indices 30 to 62 first get pattern 0, unit 32, pitch 1 and print pitch 10. The
            ' assignments after the loop overwrite selected entries, so this loop must stay ahead
            ' of them. Indices 10 and 20 to 29 are not written anywhere and keep 0.
            For i = 30 To 62                                 '4
                intLType(i) = 0                                '4
                intTokushuSenUintDot(i) = 32          '4
                intTokushuSenPich(i) = 1                 '4
                intPrtTokushuSenPich(i) = 10                  '4
            Next
            ' Patterns for 31 to 46 replace the loop's 0; 47 to 62 keep pattern 0.
            intLType(31) = -1                                     '4
            intLType(32) = -29360577                            '4
            intLType(33) = -267390961                             '4
            intLType(34) = -278529                            '4
            intLType(35) = -1118209                             '4
            intLType(36) = -4473857                         '4
            intLType(37) = 269488144                                   '4
            intLType(38) = -147457                         '4
            intLType(39) = -598017                          '4
            intLType(40) = -2063361                           '4
            intLType(41) = -58724065                           '4
            intLType(42) = -8117761                            '4
            intLType(43) = -117471089                            '4
            intLType(44) = -32472001                          '4
            intLType(45) = -100719457                            '4
            intLType(46) = -1

            ' Overrides after the loop: 30 gets unit, pitch and print pitch 0. Entries 32, 33, 48
            ' and 49 get unit 16, and 37 and 53 get unit 8. Print pitch for 32 to 45 is set one by
            ' one, while their screen pitch stays at the loop's 1.
            intTokushuSenUintDot(30) = 0
            intTokushuSenUintDot(32) = 16
            intTokushuSenUintDot(33) = 16
            intTokushuSenUintDot(37) = 8
            intTokushuSenUintDot(48) = 16
            intTokushuSenUintDot(49) = 16
            intTokushuSenUintDot(53) = 8
            intTokushuSenPich(30) = 0 '4
            intPrtTokushuSenPich(30) = 0 '4
            intPrtTokushuSenPich(32) = 15         '4
            intPrtTokushuSenPich(33) = 24         '4
            intPrtTokushuSenPich(34) = 15         '4
            intPrtTokushuSenPich(35) = 17         '4
            intPrtTokushuSenPich(36) = 19         '4
            intPrtTokushuSenPich(37) = 7         '4
            intPrtTokushuSenPich(38) = 19         '4
            intPrtTokushuSenPich(39) = 24         '4
            intPrtTokushuSenPich(40) = 9         '4
            intPrtTokushuSenPich(41) = 17         '4
            intPrtTokushuSenPich(42) = 11         '4
            intPrtTokushuSenPich(43) = 19         '4
            intPrtTokushuSenPich(44) = 13         '4
            intPrtTokushuSenPich(45) = 20         '4
            ' Clears rows 0 to 32 of the user-defined tables before the defaults below. For
            ' pitches, only columns 1 to 10 are written.
            For i = 0 To 32

                strUDLTypeName(i) = ""           '4128
                intUDLTypeSegment(i) = 0                '132
                For j As Integer = 1 To 10
                    dblUDLTypePitch(i, j) = 0.0#               '2640
                Next
            Next
            ' Names are preset for 1 to 16; 0 and 17 to 32 remain empty.
            strUDLTypeName(1) = "continuous"
            strUDLTypeName(2) = "dashed"
            strUDLTypeName(3) = "dashed spaced"
            strUDLTypeName(4) = "long dashed dotted"
            strUDLTypeName(5) = "long dashed double-dotted"
            strUDLTypeName(6) = "long dashed triplicate-dotted"
            strUDLTypeName(7) = "dotted"
            strUDLTypeName(8) = "chain"
            strUDLTypeName(9) = "chain double dash"
            strUDLTypeName(10) = "dashed dotted"
            strUDLTypeName(11) = "double-dashed dotted"
            strUDLTypeName(12) = "dashed double-dotted"
            strUDLTypeName(13) = "double-dashed double-dotted"
            strUDLTypeName(14) = "dashed triplicate-dotted"
            strUDLTypeName(15) = "double-dashed triplicate-dotted"
            strUDLTypeName(16) = "undefined"
            ' Segment counts are set for types 2 to 15. Types 0, 1, 16 and above keep 0.
            intUDLTypeSegment(2) = 2
            intUDLTypeSegment(3) = 2
            intUDLTypeSegment(4) = 4
            intUDLTypeSegment(5) = 6
            intUDLTypeSegment(6) = 8
            intUDLTypeSegment(7) = 2
            intUDLTypeSegment(8) = 4
            intUDLTypeSegment(9) = 6
            intUDLTypeSegment(10) = 4
            intUDLTypeSegment(11) = 6
            intUDLTypeSegment(12) = 6
            intUDLTypeSegment(13) = 8
            intUDLTypeSegment(14) = 8
            intUDLTypeSegment(15) = 10

            ' Each row is filled from column 1, alternating a dash value with 1.5. Row 16 uses all
            ' ten columns: 6, 1.5, 6, 1.5, then 0.25 and 1.5 three times. Rows 0 to 2 keep only
            ' zeros.
            dblUDLTypePitch(3, 1) = 6.0#
            dblUDLTypePitch(3, 2) = 1.5#
            dblUDLTypePitch(4, 1) = 6.0#
            dblUDLTypePitch(4, 2) = 6.0#
            dblUDLTypePitch(5, 1) = 12.0#
            dblUDLTypePitch(5, 2) = 1.5#
            dblUDLTypePitch(5, 3) = 0.25#
            dblUDLTypePitch(5, 4) = 1.5#
            dblUDLTypePitch(6, 1) = 12.0#
            dblUDLTypePitch(6, 2) = 1.5#
            dblUDLTypePitch(6, 3) = 0.25#
            dblUDLTypePitch(6, 4) = 1.5#
            dblUDLTypePitch(6, 5) = 0.25#
            dblUDLTypePitch(6, 6) = 1.5#
            dblUDLTypePitch(7, 1) = 12.0#
            dblUDLTypePitch(7, 2) = 1.5#
            dblUDLTypePitch(7, 3) = 0.25#
            dblUDLTypePitch(7, 4) = 1.5#
            dblUDLTypePitch(7, 5) = 0.25#
            dblUDLTypePitch(7, 6) = 1.5#
            dblUDLTypePitch(7, 7) = 0.25#
            dblUDLTypePitch(7, 8) = 1.5#
            dblUDLTypePitch(8, 1) = 0.25#
            dblUDLTypePitch(8, 2) = 1.5#
            dblUDLTypePitch(9, 1) = 12.0#
            dblUDLTypePitch(9, 2) = 1.5#
            dblUDLTypePitch(9, 3) = 3.5#
            dblUDLTypePitch(9, 4) = 1.5#
            dblUDLTypePitch(10, 1) = 12.0#
            dblUDLTypePitch(10, 2) = 1.5#
            dblUDLTypePitch(10, 3) = 3.5#
            dblUDLTypePitch(10, 4) = 1.5#
            dblUDLTypePitch(10, 5) = 3.5#
            dblUDLTypePitch(10, 6) = 1.5#
            dblUDLTypePitch(11, 1) = 6.0#
            dblUDLTypePitch(11, 2) = 1.5#
            dblUDLTypePitch(11, 3) = 0.25#
            dblUDLTypePitch(11, 4) = 1.5#
            dblUDLTypePitch(12, 1) = 6.0#
            dblUDLTypePitch(12, 2) = 1.5#
            dblUDLTypePitch(12, 3) = 6.0#
            dblUDLTypePitch(12, 4) = 1.5#
            dblUDLTypePitch(12, 5) = 0.25#
            dblUDLTypePitch(12, 6) = 1.5#
            dblUDLTypePitch(13, 1) = 6.0#
            dblUDLTypePitch(13, 2) = 1.5#
            dblUDLTypePitch(13, 3) = 0.25#
            dblUDLTypePitch(13, 4) = 1.5#
            dblUDLTypePitch(13, 5) = 0.25#
            dblUDLTypePitch(13, 6) = 1.5#
            dblUDLTypePitch(14, 1) = 6.0#
            dblUDLTypePitch(14, 2) = 1.5#
            dblUDLTypePitch(14, 3) = 6.0#
            dblUDLTypePitch(14, 4) = 1.5#
            dblUDLTypePitch(14, 5) = 0.25#
            dblUDLTypePitch(14, 6) = 1.5#
            dblUDLTypePitch(14, 7) = 0.25#
            dblUDLTypePitch(14, 8) = 1.5#
            dblUDLTypePitch(15, 1) = 6.0#
            dblUDLTypePitch(15, 2) = 1.5#
            dblUDLTypePitch(15, 3) = 0.25#
            dblUDLTypePitch(15, 4) = 1.5#
            dblUDLTypePitch(15, 5) = 0.25#
            dblUDLTypePitch(15, 6) = 1.5#
            dblUDLTypePitch(15, 7) = 0.25#
            dblUDLTypePitch(15, 8) = 1.5#
            dblUDLTypePitch(16, 1) = 6.0#
            dblUDLTypePitch(16, 2) = 1.5#
            dblUDLTypePitch(16, 3) = 6.0#
            dblUDLTypePitch(16, 4) = 1.5#
            dblUDLTypePitch(16, 5) = 0.25#
            dblUDLTypePitch(16, 6) = 1.5#
            dblUDLTypePitch(16, 7) = 0.25#
            dblUDLTypePitch(16, 8) = 1.5#
            dblUDLTypePitch(16, 9) = 0.25#
            dblUDLTypePitch(16, 10) = 1.5#
            '                                                            'Note:  UserDefined領域にデータを設定します
            '                                                            '          単位はミリ 等間隔の値だけとします
            '                                                            '          鎖線のときはスタートとエンドを自動的に仮定
            intDrawGamenTen = 0                                            '4
            intDrawPrtTen = 0                                    '4
            intBitMapFirstDraw = 0                           '4
            intGyakuDraw = 0                               '4
            intGyakuSearch = 0                             '4
            intColorPrint = 0                              '4
            intLayJunPrint = 0                                    '4
            intColJunPrint = 0
            intPrtRenzoku = 0                                  '4
            intPrtKyoutuuGray = 0                             '4
            intPrtDispOnlyNonDraw = 0                               '4
            intDrawTime = 0                                '4
            intEyeInit = 0                                   '4
            intEye_H_Ichi_1 = -4500                              '4
            intEye_H_Ichi_2 = -4500                              '4
            intEye_H_Ichi_3 = -4500                              '4
            dblEye_Z_Ichi_1 = 2000.0#                           ' Ver.2.37の時から',(Therefore,Eye Level Menu2 Ver.2.36の場合も)
            dblEye_Y_Ichi_1 = 1000000.0#                       '8
            dblEye_Z_Ichi_2 = 1000000.0#                       '8
            dblEye_Y_Ichi_2 = 1000000.0#                       '8
            dblEye_V_Ichi_3 = 35.2643896827547                      '8
            dblSenNagasaSnpou = 0.0#                                '4
            dblBoxSunpouX = 0.0#                                     '8
            dblBoxSunpouY = 0.0#        '8
            dblEnHankeiSunpou = 0.0#                    '8
            intNinniColor = 0                                    '4                   Ver.3.11より
            intSolidColor = 8421504
            ' Text presets 1 to 10. X and Y sizes equal the preset number from 3 up; preset 1 is
            ' 2.0 and preset 2 is 2.5. Spacing is 0 for 1 and 2, 0.5 for 3 to 6 and 1.0 for 7 to
            ' 10. The colour number is (k + 1) \ 2, so preset 7 gets 4. Index 0 stays zero.
            dblMojiX(1) = 2.0#                                     '8
            dblMojiY(1) = 2.0#                                     '8
            dblMojiD(1) = 0.0#                                     '8
            intMojiCol(1) = 1                                     '4
            dblMojiX(2) = 2.5#
            dblMojiY(2) = 2.5#
            dblMojiD(2) = 0.0#
            intMojiCol(2) = 1
            dblMojiX(3) = 3.0#
            dblMojiY(3) = 3.0#
            dblMojiD(3) = 0.5#
            intMojiCol(3) = 2
            dblMojiX(4) = 4.0#
            dblMojiY(4) = 4.0#
            dblMojiD(4) = 0.5#
            intMojiCol(4) = 2
            dblMojiX(5) = 5.0#
            dblMojiY(5) = 5.0#
            dblMojiD(5) = 0.5#
            intMojiCol(5) = 3
            dblMojiX(6) = 6.0#
            dblMojiY(6) = 6.0#
            dblMojiD(6) = 0.5#
            intMojiCol(6) = 3
            dblMojiX(7) = 7.0#
            dblMojiY(7) = 7.0#
            dblMojiD(7) = 1.0#
            intMojiCol(7) = 4
            dblMojiX(8) = 8.0#
            dblMojiY(8) = 8.0#
            dblMojiD(8) = 1.0#
            intMojiCol(8) = 4
            dblMojiX(9) = 9.0#
            dblMojiY(9) = 9.0#
            dblMojiD(9) = 1.0#
            intMojiCol(9) = 5
            dblMojiX(10) = 10.0#
            dblMojiY(10) = 10.0#
            dblMojiD(10) = 1.0#
            intMojiCol(10) = 5                  'Ver.4.00 から、色番号の追加変更
            ' The standard text setting repeats preset 3 above: 3.0 by 3.0, spacing 0.5 and colour
            ' 2.
            dblMojiSizeX = 3.0#                                    '8
            dblMojiSizeY = 3.0#                              '8
            dblMojiKankaku = 0.5#                                    '8
            intMojiColor = 2                                 '4
            intMojiShu = 3                                 '4
            dblMojiSeiriGyouKan = 0.0#                              '8
            dblMojiSeiriSuu = 0.0#                                      '8
            intMojiKijunZureOn = 0                                           '4
            ' Offsets -1, 0 and 1 fill all three slots (bounds 0 to 2) of each reference-point
            ' array.
            dblMojiKijunZureX(0) = -1.0#                                 '8
            dblMojiKijunZureX(1) = 0.0#                                  '8
            dblMojiKijunZureX(2) = 1.0#                                 '8
            dblMojiKijunZureY(0) = -1.0#                                  '8
            dblMojiKijunZureY(1) = 0.0#                                  '8
            dblMojiKijunZureY(2) = 1.0#                                 '8
            For i = 0 To 15                              '4
                intDummy(i) = 0
            Next
            For i = 0 To 4                              '8
                dblDummy(i) = 0.0#
            Next
        End Sub
        '*******************************************************************************
        '*******************************************************************************
        '*    機能      : SUB   ClearLayer()                    ｛レイヤー情報初期化｝
        '*    返り値    : 無し
        '*    機能説明  :
        '*    備考      :
        '*    履歴      : 1997/12/10
        '*******************************************************************************
        Public Sub ClearLayer()

            ' Resets every group and layer. Group 0, and layer 0 within each group, start at state
            ' 3; all others start at 2. Names become empty, scales 1.0 and locks 0. With these
            ' values JudgeLayer returns 3 for group 0 layer 0 (3 And 3) and 2 for any other pair,
            ' such as group 0 layer 5 (3 And 2). intWriteGlay returns to group 0.
            Dim lngIndexLayer As Integer
            Dim lngIndexGlayer As Integer
            intWriteGlay = 0
            For lngIndexGlayer = 0 To 15
                strGLayName(lngIndexGlayer) = ""

                If lngIndexGlayer = 0 Then
                    intGlay(lngIndexGlayer) = 3
                Else
                    intGlay(lngIndexGlayer) = 2
                End If

                intWriteLay(lngIndexGlayer) = 0
                dblScale(lngIndexGlayer) = 1.0#
                intGlayProtect(lngIndexGlayer) = 0

                For lngIndexLayer = 0 To 15
                    strLayName(lngIndexGlayer, lngIndexLayer) = ""
                    If lngIndexLayer = 0 Then
                        intLay(lngIndexGlayer, lngIndexLayer) = 3
                    Else
                        intLay(lngIndexGlayer, lngIndexLayer) = 2
                    End If

                    intLayProtect(lngIndexGlayer, lngIndexLayer) = 0
                Next

            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Each element array is 1-based with slot 0 unused, so its upper bound is its count.
    ''' udtDrawOrder lists every element once, in drawing sequence, as a DATA_ code plus an index
    ''' into the matching array. The Add, Delete, ClearTypeData and ComBineDataSet routines keep
    ''' both sides in step. Writing an element array directly does not touch udtDrawOrder.
    ''' </summary>
    Public Structure DataSet '4

        Public udtLineData() As Sen '4
        Public udtCircleData() As Enko 'JWWデータ_円弧_内容_指定!  '4
        Public udtTextData() As Moji
        Public udtDotData() As Ten
        Public udtSolidData() As Solid
        Public udtMeasureData() As Sunpou
        Public udtBlockData() As Block
        Public udtDrawOrder() As DrawOrder '64

        'データ数の再定義処理
        Public Property intLineDataNumber() As Integer
            Get
                ' The count is the upper bound because slot 0 is never used. Reading it before
                ' Initialize fails, since UBound needs an allocated array; the same holds for
                ' every count property below.
                Return UBound(udtLineData)
            End Get
            Set(ByVal value As Integer)
                ' Setting a count resizes with Preserve: a smaller value drops trailing elements,
                ' and a larger one appends default elements. udtDrawOrder is not adjusted to
                ' match, for this or any of the other count setters.
                ReDim Preserve udtLineData(value)
            End Set
        End Property

        Public Property intCircleDataNumber() As Integer
            Get
                Return UBound(udtCircleData)
            End Get
            Set(ByVal value As Integer)
                ReDim Preserve udtCircleData(value)
            End Set
        End Property


        Public Property intDotDataNumber() As Integer
            Get
                Return UBound(udtDotData)
            End Get
            Set(ByVal value As Integer)
                ReDim Preserve udtDotData(value)
            End Set
        End Property


        Public Property intTextDataNumber() As Integer
            Get
                Return UBound(udtTextData)
            End Get
            Set(ByVal value As Integer)
                ReDim Preserve udtTextData(value)
            End Set
        End Property


        Public Property intSolidDataNumber() As Integer
            Get
                Return UBound(udtSolidData)
            End Get
            Set(ByVal value As Integer)
                ReDim Preserve udtSolidData(value)
            End Set
        End Property


        Public Property intMeasureDataNumber() As Integer
            Get
                Return UBound(udtMeasureData)
            End Get
            Set(ByVal value As Integer)
                ReDim Preserve udtMeasureData(value)
            End Set
        End Property

        Public Property intBlockDataNumber() As Integer
            Get
                Return UBound(udtBlockData)
            End Get
            Set(ByVal value As Integer)
                ReDim Preserve udtBlockData(value)
            End Set
        End Property

        ''' <summary>
        ''' There is no setter. The draw order grows through AddDataOrder and shrinks through
        ''' DeleteDrawOrder or ClearTypeData.
        ''' </summary>
        Public ReadOnly Property intDrawOrderNumber() As Integer
            Get
                Return UBound(udtDrawOrder)
            End Get
        End Property

        ''' <summary>
        ''' Value is an upper bound, not a count. DrawData.Initialize passes 0, which leaves every
        ''' list empty apart from slot 0, and ReDim without Preserve drops earlier contents.
        ''' </summary>
        Public Sub Initialize(ByVal Value As Integer)

            ReDim udtLineData(Value)
            ReDim udtCircleData(Value)
            ReDim udtTextData(Value)
            ReDim udtDotData(Value)
            ReDim udtSolidData(Value)
            ReDim udtMeasureData(Value)
            ReDim udtBlockData(Value)
            ReDim udtDotData(Value)
            ReDim udtDrawOrder(Value)

        End Sub

        'データ数の再定義処理
        Private Sub SetDrawOrderNumber()
            ' Sizes the draw order to the sum of the seven counts. That is its length when every
            ' element has exactly one entry; slot 0 accounts for the unused position.
            ReDim Preserve udtDrawOrder(intLineDataNumber + intCircleDataNumber + intDotDataNumber + intTextDataNumber + intSolidDataNumber + intMeasureDataNumber + intBlockDataNumber)
        End Sub
    End Structure

    Public Structure ListData
        Dim udtAttribute As Attribute  '8' JWWデータ_属性_内容_指定!
        Dim intNumber As Integer
        Dim intReffered As Integer
        Dim intTime As Integer
        Dim strName As String
        ''' <summary>
        ''' A list entry's own data set. ChangeJwwDataStandardColor converts its pen colours exactly
        ''' like the top-level elements.
        ''' </summary>
        Dim udtDataSet As DataSet

    End Structure

    ''' <summary>
    ''' One serial counter per element kind plus one for lists. Each is advanced independently
    ''' through CountSerialNumber.
    ''' </summary>
    Public Structure SerialDataSet
        Dim udtLine As SerialData
        Dim udtCircle As SerialData
        Dim udtDot As SerialData
        Dim udtText As SerialData
        Dim udtSolid As SerialData
        Dim udtMeasure As SerialData
        Dim udtBlock As SerialData
        Dim udtList As SerialData

        Public Sub initialize()

            udtLine.initialize()
            udtCircle.initialize()
            udtDot.initialize()
            udtText.initialize()
            udtSolid.initialize()
            udtMeasure.initialize()
            udtBlock.initialize()
            udtList.initialize()

        End Sub
    End Structure

    ''' <summary>
    ''' A serial value split across a Short and an Integer. CountSerialNumber steps shtData first
    ''' and starts stepping intData only after shtData has run out.
    ''' </summary>
    Public Structure SerialData
        Dim shtData As Short
        Dim intData As Integer

        Public Sub initialize()

            ' Starting values for counting. The first CountSerialNumber call turns shtData -32768
            ' into -32767 and leaves intData as it is.
            shtData = -32768
            intData = -2147450882
            'shtDataを-32768として、intDataを-2147450882とする

        End Sub
    End Structure

    ''' <summary>
    ''' shtGLayer and shtLayer index the header's 16 by 16 layer tables in JudgeLayer, so they must
    ''' lie in 0 to 15. shtPenColor is passed to GetStandardPenColor, which may use it as an index
    ''' into Header.intPenColor.
    ''' </summary>
    Public Structure Attribute
        Dim intGroup As Integer                 '4
        Dim bytPenStyle As Byte         '1
        Dim shtPenColor As Short        '2
        Dim shtPenWidth As Short        '2
        Dim shtLayer As Short           '2
        Dim shtGLayer As Short          '2
        Dim shtFlg As Short             '2
    End Structure

    Public Structure Block          '4
        ''' <summary>
        ''' Only the block's attribute is changed by routines here, through
        ''' ChangeDataSetStandardColor. The routines copy and move the other fields unchanged.
        ''' </summary>
        Dim udtAttribute As Attribute
        Dim dblBaseX As Double      '8
        Dim dblBaseY As Double      '8
        Dim dblScaleX As Double     '8
        Dim dblScaleY As Double     '8
        Dim dblRotation As Double       '8
        Dim intDataListNumber As Integer        '4
    End Structure

    ''' <summary>
    ''' lngDataTypeOrder is the 1-based index into the array chosen by intDataType. For example,
    ''' (DATA_CIRCLE, 3) refers to udtCircleData(3).
    ''' </summary>
    Public Structure DrawOrder '8
        Dim intDataType As Integer  '4
        Dim lngDataTypeOrder As Long    '4
    End Structure

    Public Structure Sen    '36

        Dim udtAttribute As Attribute
        Dim dblStartX As Double '8
        Dim dblStartY As Double '8
        Dim dblEndX As Double '8
        Dim dblEndY As Double '8

    End Structure

    Public Structure Ten
        Dim udtAttribute As Attribute '12
        Dim dblStartX As Double     '8
        Dim dblStartY As Double     '8
        Dim intKariten As Integer   '4
        Dim intCode As Integer      '4
        '                                                        '＊１８
        Dim dblKaitenKaku As Double '8   ＊１８   'Ver.3.13Ｐ．からは回転角度を追加、より、'
        Dim dblBairitsu As Double   '8   ＊１８   'Ver.3.20ＰＦからは点倍率をつけ加えました。'
    End Structure

    Public Structure Moji   '8
        Dim udtAttribute As Attribute
        Dim dblStartX As Double     '8
        Dim dblStartY As Double     '8
        Dim dblEndX As Double       '8
        Dim dblEndY As Double       '8
        Dim intMojiShu As Integer   '4
        Dim dblSizeX As Double      '8
        Dim dblSizeY As Double      '8
        Dim dblKankaku As Double    '8
        Dim dblKakudo As Double     '8
        Dim strFontName As String
        Dim strString As String
    End Structure
    '＝＝＝＝構造体＝＝＝＝
    Public Structure Sunpou
        ''' <summary>
        ''' A measure bundles its own attribute with a line, a text, two extra lines and four
        ''' points. ChangeDataSetStandardColor converts the pen colour of all nine attributes.
        ''' </summary>
        Dim udtAttribute As Attribute
        Dim udtLineMember As Sen
        Dim udtTextMember As Moji
        Dim shtSxfMode As Short
        Dim udtSenHo1 As Sen   '4
        Dim udtSenHo2 As Sen   '4
        Dim udtTen1 As Ten     '8
        Dim udtTen2 As Ten     '8
        Dim udtTenHo1 As Ten       '8
        Dim udtTenHo2 As Ten        '8
    End Structure

    Public Structure Enko
        Dim udtAttribute As Attribute  '8' JWWデータ_属性_内容_指定!
        Dim dblStartX As Double     '8'
        Dim dblStartY As Double     '8'
        Dim dblHankei As Double     '8'
        Dim dblKaishiKaku As Double '8'  開始角度
        Dim dblEnkoKaku As Double    '8'  円弧角度
        Dim dblKatamukiKaku As Double '8'
        Dim dblHenpeiritsu As Double  '8'
        Dim intZenEnFlg As Integer
    End Structure

    Public Structure Solid
        Dim udtAttribute As Attribute  '8' JWWデータ_属性_内容_指定!
        Dim dblStartX As Double     '8'
        Dim dblStartY As Double     '8'
        Dim dblEndX As Double       '8'
        Dim dblEndY As Double       '8'
        Dim dbl2X As Double         '8'
        Dim dbl2Y As Double         '8'
        Dim dbl3X As Double         '8'
        Dim dbl3Y As Double         '8'
        Dim intPaintColor As Integer    '4'
    End Structure

    Public Structure Point  '10
        Dim dblX As Double  '8'  8
        Dim dblY As Double  '8'  8
        Dim shtInfomation As Short  '2'
    End Structure

    ' 集計データ処理用　    'Ver3.36
    Public gudtJwwData As JwwData    'CountSerialData(Ver3.36)の外でのデータ保存用

    Public Const DATE_BASE As Date = #1/1/1970 9:00:00 AM#  'Ver.2.38ＰＦより       ' JWW時間基準


    '************************************************************************
    '
    '$* 構造体名称：    ImageData
    '
    '$* 機能          :  イメージデータテーブルデータ
    '
    '$* 作成日        ： 2006/03/06
    '************************************************************************
    Public Structure ImageData
        Dim strDataName As String
        Dim bytData() As Byte
    End Structure


#Region "データ追加・削除処理"


    ''' <summary>
    ''' Appends one line. AddDataOrder runs first because its index argument, the current Length, is
    ''' the slot the line takes once the array grows by one. With lines at 1 to 3 (upper bound 3,
    ''' Length 4), the entry (DATA_LINE, 4) is recorded and the line is written to index 4.
    ''' </summary>
    Public Sub AddLineData(ByRef udtDataSet As DataSet, ByRef udtLineData As Sen)

        '描画順データ追加
        AddDataOrder(udtDataSet, DATA_LINE, udtDataSet.udtLineData.Length)

        'コレクションの最後にデータ追加
        ReDim Preserve udtDataSet.udtLineData(udtDataSet.udtLineData.Length)

        ' After the ReDim, UBound is the new last slot, the same index just recorded in the draw
        ' order.
        udtDataSet.udtLineData(UBound(udtDataSet.udtLineData)) = udtLineData

    End Sub

    ''' <summary>
    ''' Same two steps as AddLineData, for blocks. The draw-order entry is added before the array
    ''' grows so that Length still names the new slot.
    ''' </summary>
    Public Sub AddBlockData(ByRef udtDataSet As DataSet, ByRef udtBlockData As Block)

        '描画順データ追加
        AddDataOrder(udtDataSet, DATA_BLOCK, udtDataSet.udtBlockData.Length)

        'コレクションの最後にデータ追加
        ReDim Preserve udtDataSet.udtBlockData(udtDataSet.udtBlockData.Length)

        udtDataSet.udtBlockData(UBound(udtDataSet.udtBlockData)) = udtBlockData
    End Sub

    ''' <summary>
    ''' Same order as AddLineData. Swapping the two steps would record an index one past the solid's
    ''' slot.
    ''' </summary>
    Public Sub AddSolidData(ByRef udtDataSet As DataSet, ByRef udtSolidData As Solid)

        '描画順データ追加
        AddDataOrder(udtDataSet, DATA_SOLID, udtDataSet.udtSolidData.Length)

        'コレクションの最後にデータ追加
        ReDim Preserve udtDataSet.udtSolidData(udtDataSet.udtSolidData.Length)

        udtDataSet.udtSolidData(UBound(udtDataSet.udtSolidData)) = udtSolidData
    End Sub

    ''' <summary>
    ''' Appends a text element in the same way. The string fields are copied together with the
    ''' structure.
    ''' </summary>
    Public Sub AddTextData(ByRef udtDataSet As DataSet, ByRef udtTextData As Moji)

        '描画順データ追加
        AddDataOrder(udtDataSet, DATA_TEXT, udtDataSet.udtTextData.Length)

        'コレクションの最後にデータ追加
        ReDim Preserve udtDataSet.udtTextData(udtDataSet.udtTextData.Length)

        udtDataSet.udtTextData(UBound(udtDataSet.udtTextData)) = udtTextData
    End Sub

    ''' <summary>
    ''' Appends a whole measure, including all nine embedded attributes, as one element with one
    ''' draw-order entry.
    ''' </summary>
    Public Sub AddMeasureData(ByRef udtDataSet As DataSet, ByRef udtMeasureData As Sunpou)

        '描画順データ追加
        AddDataOrder(udtDataSet, DATA_MEASURE, udtDataSet.udtMeasureData.Length)

        'コレクションの最後にデータ追加
        ReDim Preserve udtDataSet.udtMeasureData(udtDataSet.udtMeasureData.Length)

        udtDataSet.udtMeasureData(UBound(udtDataSet.udtMeasureData)) = udtMeasureData
    End Sub


    ''' <summary>
    ''' Appends a point element. Its draw-order entry records the index it takes, the old Length.
    ''' </summary>
    Public Sub AddDotData(ByRef udtDataSet As DataSet, ByRef udtDotData As Ten)

        '描画順データ追加
        AddDataOrder(udtDataSet, DATA_DOT, udtDataSet.udtDotData.Length)

        'コレクションの最後にデータ追加
        ReDim Preserve udtDataSet.udtDotData(udtDataSet.udtDotData.Length)

        udtDataSet.udtDotData(UBound(udtDataSet.udtDotData)) = udtDotData
    End Sub

    ''' <summary>
    ''' Appends an arc element with its draw-order entry, in the same order as the other Add
    ''' routines.
    ''' </summary>
    Public Sub AddCircleData(ByRef udtDataSet As DataSet, ByRef udtCircleData As Enko)

        '描画順データ追加
        AddDataOrder(udtDataSet, DATA_CIRCLE, udtDataSet.udtCircleData.Length)

        'コレクションの最後にデータ追加
        ReDim Preserve udtDataSet.udtCircleData(udtDataSet.udtCircleData.Length)

        udtDataSet.udtCircleData(UBound(udtDataSet.udtCircleData)) = udtCircleData
    End Sub

    ''' <summary>
    ''' Grows the draw order by one and fills the new last slot, so entries follow insertion
    ''' sequence. Callers pass the element's future index, so this must be called before the element
    ''' array grows.
    ''' </summary>
    Public Sub AddDataOrder(ByRef udtDataSet As DataSet, ByRef intDataType As Integer, ByRef lngDataOrder As Long)

        ReDim Preserve udtDataSet.udtDrawOrder(udtDataSet.udtDrawOrder.Length)

        udtDataSet.udtDrawOrder(UBound(udtDataSet.udtDrawOrder)).intDataType = intDataType
        udtDataSet.udtDrawOrder(UBound(udtDataSet.udtDrawOrder)).lngDataTypeOrder = lngDataOrder

    End Sub
#End Region

#Region "データセット結合処理"
    '----２つのデータセット結合処理 </summary>
    '
    '2つのデータセットを結合し、結果を１つのデータセットで返す。単純結合のため
    '共通データは複数存在する可能性がある。
    '*******************************************************************************
    '*    機能      : Function   ComBineDataSet                        (データセット結合処理)
    '*    返り値    : 結合済みDataSet型
    '*    機能説明  : データセット引数を２つ与えるとそれら２つのデータセットを結合する。
    '*    備考      : コレクション内での付加等は考慮していない
    '*    履歴      : 2001/04/25
    '*******************************************************************************
    Public Function ComBineDataSet(ByRef udtDataSet1 As DataSet, ByRef udtDataSet2 As DataSet) As DataSet

        ' Works on a copy of set 1, so neither argument's arrays are resized. Set 2's elements are
        ' appended after set 1's, and its draw order after set 1's draw order. Each of set 2's
        ' indices is shifted by set 1's count of that kind.
        Dim udtDataSet As DataSet = CopyDataSet(udtDataSet1)

        Dim lngDrawOrderNumber As Integer '描画順位総数
        Dim lngLineDataNumber As Integer '線データ総数
        Dim lngDotDataNumber As Integer '点データ総数
        Dim lngCircleDataNumber As Integer '円弧データ総数
        Dim lngTextDataNumber As Integer '文字データ総数
        Dim lngSolidDataNumber As Integer 'ソリッドデータ総数
        Dim lngMeasureDataNumber As Integer '測量データ総数
        Dim lngBlockDataNumber As Integer 'ブロックデータ総数

        Dim lngIndex As Integer

        ' Counts of set 1 per kind, taken before resizing. They are the offsets added to set 2's
        ' indices below.
        lngLineDataNumber = UBound(udtDataSet1.udtLineData)
        lngCircleDataNumber = UBound(udtDataSet1.udtCircleData)
        lngDotDataNumber = UBound(udtDataSet1.udtDotData)

        lngTextDataNumber = UBound(udtDataSet1.udtTextData)
        lngSolidDataNumber = UBound(udtDataSet1.udtSolidData)
        lngMeasureDataNumber = UBound(udtDataSet1.udtMeasureData)
        lngBlockDataNumber = UBound(udtDataSet1.udtBlockData)

        lngDrawOrderNumber = UBound(udtDataSet1.udtDrawOrder)
        '配列サイズの再定義
        ReDim Preserve udtDataSet.udtLineData(lngLineDataNumber + UBound(udtDataSet2.udtLineData))

        ReDim Preserve udtDataSet.udtCircleData(lngCircleDataNumber + UBound(udtDataSet2.udtCircleData))

        ReDim Preserve udtDataSet.udtDotData(lngDotDataNumber + UBound(udtDataSet2.udtDotData))

        ReDim Preserve udtDataSet.udtTextData(lngTextDataNumber + UBound(udtDataSet2.udtTextData))
        ReDim Preserve udtDataSet.udtSolidData(lngSolidDataNumber + UBound(udtDataSet2.udtSolidData))
        ReDim Preserve udtDataSet.udtMeasureData(lngMeasureDataNumber + UBound(udtDataSet2.udtMeasureData))
        ReDim Preserve udtDataSet.udtBlockData(lngBlockDataNumber + UBound(udtDataSet2.udtBlockData))
        ' Each new upper bound is the sum of the two counts, because set 2's slot 0 is not carried
        ' over. For example, 3 lines plus 2 lines gives upper bound 5.
        ReDim Preserve udtDataSet.udtDrawOrder(lngDrawOrderNumber + UBound(udtDataSet2.udtDrawOrder))

        'データ設定
        For lngIndex = lngDrawOrderNumber + 1 To lngDrawOrderNumber + UBound(udtDataSet2.udtDrawOrder)

            udtDataSet.udtDrawOrder(lngIndex) = udtDataSet2.udtDrawOrder(lngIndex - lngDrawOrderNumber)
            Select Case udtDataSet2.udtDrawOrder(lngIndex - lngDrawOrderNumber).intDataType
                Case DATA_LINE
                    udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder = udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder + lngLineDataNumber

                    udtDataSet.udtLineData(CInt(udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder)) = udtDataSet2.udtLineData(CInt(udtDataSet2.udtDrawOrder(lngIndex - lngDrawOrderNumber).lngDataTypeOrder))


                Case DATA_CIRCLE
                    udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder = udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder + lngCircleDataNumber

                    udtDataSet.udtCircleData(CInt(udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder)) = udtDataSet2.udtCircleData(CInt(udtDataSet2.udtDrawOrder(lngIndex - lngDrawOrderNumber).lngDataTypeOrder))

                Case DATA_DOT
                    udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder = udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder + lngDotDataNumber

                    udtDataSet.udtDotData(CInt(udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder)) = udtDataSet2.udtDotData(CInt(udtDataSet2.udtDrawOrder(lngIndex - lngDrawOrderNumber).lngDataTypeOrder))
                Case DATA_TEXT
                    udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder = udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder + lngTextDataNumber

                    udtDataSet.udtTextData(CInt(udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder)) = udtDataSet2.udtTextData(CInt(udtDataSet2.udtDrawOrder(lngIndex - lngDrawOrderNumber).lngDataTypeOrder))
                Case DATA_SOLID
                    udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder = udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder + lngSolidDataNumber

                    udtDataSet.udtSolidData(CInt(udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder)) = udtDataSet2.udtSolidData(CInt(udtDataSet2.udtDrawOrder(lngIndex - lngDrawOrderNumber).lngDataTypeOrder))

                Case DATA_MEASURE
                    udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder = udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder + lngMeasureDataNumber

                    udtDataSet.udtMeasureData(CInt(udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder)) = udtDataSet2.udtMeasureData(CInt(udtDataSet2.udtDrawOrder(lngIndex - lngDrawOrderNumber).lngDataTypeOrder))

                Case DATA_BLOCK
                    udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder = udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder + lngBlockDataNumber

                    udtDataSet.udtBlockData(CInt(udtDataSet.udtDrawOrder(lngIndex).lngDataTypeOrder)) = udtDataSet2.udtBlockData(CInt(udtDataSet2.udtDrawOrder(lngIndex - lngDrawOrderNumber).lngDataTypeOrder))
            End Select
        Next

        ComBineDataSet = udtDataSet

    End Function
#End Region

#Region "データセットコピー"
    '機能       : 指定されたデータセットをコピーする
    '戻り値     :
    Public Function CopyDataSet(ByRef udtDataSet As DataSet) As DataSet

        ' Builds arrays with the same bounds and copies each element with CopyTo. Resizing or
        ' writing the copy's arrays leaves the source arrays unchanged. Every source array must
        ' already exist, since UBound and CopyTo fail on Nothing.
        Dim udtNewDataSet As DataSet

        ReDim udtNewDataSet.udtLineData(UBound(udtDataSet.udtLineData))
        ReDim udtNewDataSet.udtCircleData(UBound(udtDataSet.udtCircleData))
        ReDim udtNewDataSet.udtDotData(UBound(udtDataSet.udtDotData))
        ReDim udtNewDataSet.udtTextData(UBound(udtDataSet.udtTextData))
        ReDim udtNewDataSet.udtMeasureData(UBound(udtDataSet.udtMeasureData))
        ReDim udtNewDataSet.udtSolidData(UBound(udtDataSet.udtSolidData))
        ReDim udtNewDataSet.udtBlockData(UBound(udtDataSet.udtBlockData))
        ReDim udtNewDataSet.udtDrawOrder(UBound(udtDataSet.udtDrawOrder))

        udtDataSet.udtLineData.CopyTo(udtNewDataSet.udtLineData, 0)
        udtDataSet.udtCircleData.CopyTo(udtNewDataSet.udtCircleData, 0)
        udtDataSet.udtDotData.CopyTo(udtNewDataSet.udtDotData, 0)
        udtDataSet.udtTextData.CopyTo(udtNewDataSet.udtTextData, 0)
        udtDataSet.udtMeasureData.CopyTo(udtNewDataSet.udtMeasureData, 0)
        udtDataSet.udtSolidData.CopyTo(udtNewDataSet.udtSolidData, 0)
        udtDataSet.udtBlockData.CopyTo(udtNewDataSet.udtBlockData, 0)
        udtDataSet.udtDrawOrder.CopyTo(udtNewDataSet.udtDrawOrder, 0)

        Return udtNewDataSet

    End Function
#End Region

#Region "レイヤーコピー"
    ''' <summary>
    ''' Copies only the layer part of a header, from udtHeader1 into udtHeader2. That covers the
    ''' active group; group names, states, write layers, scales and locks; and the 16 by 16 layer
    ''' names, states and locks. udtHeader2 must have been through Initialize. All other header
    ''' fields keep their values.
    ''' </summary>
    Public Sub CopyLayer(ByRef udtHeader1 As Header, ByRef udtHeader2 As Header)

        Dim lngIndexLayer As Integer
        Dim lngIndexGlayer As Integer

        udtHeader2.intWriteGlay = udtHeader1.intWriteGlay

        For lngIndexGlayer = 0 To 15
            udtHeader2.strGLayName(lngIndexGlayer) = udtHeader1.strGLayName(lngIndexGlayer)
            udtHeader2.intGlay(lngIndexGlayer) = udtHeader1.intGlay(lngIndexGlayer)
            udtHeader2.intWriteLay(lngIndexGlayer) = udtHeader1.intWriteLay(lngIndexGlayer)
            udtHeader2.dblScale(lngIndexGlayer) = udtHeader1.dblScale(lngIndexGlayer)
            udtHeader2.intGlayProtect(lngIndexGlayer) = udtHeader1.intGlayProtect(lngIndexGlayer)

            For lngIndexLayer = 0 To 15
                udtHeader2.strLayName(lngIndexGlayer, lngIndexLayer) = udtHeader1.strLayName(lngIndexGlayer, lngIndexLayer)
                udtHeader2.intLay(lngIndexGlayer, lngIndexLayer) = udtHeader1.intLay(lngIndexGlayer, lngIndexLayer)
                udtHeader2.intLayProtect(lngIndexGlayer, lngIndexLayer) = udtHeader1.intLayProtect(lngIndexGlayer, lngIndexLayer)
            Next

        Next

    End Sub
#End Region

#Region "シリアル番号カウント"
    ''' <summary>
    ''' Returns the next serial value; the argument, passed ByVal, is not changed. shtData climbs
    ''' from -32768 by one per call up to -2. The next call sets shtData to 32767 and adds 1 to
    ''' intData, and every call after that keeps 32767 and keeps adding 1. For example, -3 becomes
    ''' -2, and -2 becomes (32767, intData + 1).
    ''' </summary>
    Public Function CountSerialNumber(ByVal udtDataSerial As SerialData) As SerialData

        Select Case udtDataSerial.shtData
            Case -32768 To -3
                'shtDataが、-32768から-3の場合
                'shtDataを+1し、intDataはそのままにする
                CountSerialNumber.shtData = udtDataSerial.shtData + 1
                CountSerialNumber.intData = udtDataSerial.intData

            ' A shtData of -1 or 0 to 32766 matches no Case. The function then returns a
            ' SerialData with both fields 0.
            Case -2, 32767
                'shtDataが、-2または32767の場合
                ' shtDataは32767でそのままとし、intDataを+1する。
                CountSerialNumber.shtData = 32767
                CountSerialNumber.intData = udtDataSerial.intData + 1

        End Select

    End Function
#End Region

#Region "標準色の問合せ"
    ''' <summary>
    ''' Maps a pen number to the nearest standard colour, 1 to 8, or 1 to 6 when blnJWC is set.
    ''' Without blnJWC, numbers up to 9 are already standard and come back unchanged. Any other
    ''' number is looked up in udtHeader.intPenColor, so it must lie within 0 to 356. With blnJWC
    ''' even pen 8, RGB(255, 0, 128), is remapped, to 5 with the default palette.
    ''' </summary>
    Public Function GetStandardPenColor(ByRef udtHeader As Header, ByRef intPenColor As Integer, ByRef blnJWC As Boolean) As Short

        Dim intIndex As Integer
        Dim intStandardIndex As Integer
        Dim intColorRange As Integer
        Dim intDifference As Integer
        Dim intDifferenceTemp(8) As Integer

        If (intPenColor <= 9) And (Not blnJWC) Then
            GetStandardPenColor = intPenColor
        Else

            If blnJWC Then
                intColorRange = 6
            Else
                intColorRange = 8
            End If
            Dim intTempColor As Integer

            intTempColor = udtHeader.intPenColor(intPenColor)
            ' Without blnJWC, a colour equal to entry 0 is replaced by its complement, 16777215
            ' minus the value. With ClearHeader's palette, pen 108 is white like entry 0, becomes
            ' 0, and then matches entry 2, black, exactly.
            If (intTempColor = udtHeader.intPenColor(0)) And (Not blnJWC) Then
                intTempColor = 255 * 256 * 256 + 255 * 256 + 255 - intTempColor
            End If

            ' The distance is the sum of absolute differences of the three 8-bit channels. Each
            ' mask isolates one byte, and dividing by 256 or 65536 brings it back to the range 0
            ' to 255. For pen 102, RGB(255, 0, 0), against entry 8, RGB(255, 0, 128), the distance
            ' is 0 + 0 + 128 = 128.
            For intIndex = 1 To intColorRange
                intDifferenceTemp(intIndex) = Math.Abs((udtHeader.intPenColor(intIndex) And 255) - (intTempColor And 255)) _
                                           + Math.Abs((udtHeader.intPenColor(intIndex) And 255 * 256) - (intTempColor And 255 * 256)) \ 256 _
                                           + Math.Abs((udtHeader.intPenColor(intIndex) And 255 * 256 * 256) - (intTempColor And 255 * 256 * 256)) \ 65536

            Next

            ' Strict less-than keeps the lowest index on a tie. For pen 102 with the default
            ' palette, entries 2, 4 and 5 all score 255 and entry 8 scores 128, so the result is
            ' 8. With blnJWC only 1 to 6 are searched, and the tie then gives 2.
            intDifference = intDifferenceTemp(1)
            intStandardIndex = 1

            For intIndex = 2 To intColorRange

                If intDifferenceTemp(intIndex) < intDifference Then
                    intDifference = intDifferenceTemp(intIndex)
                    intStandardIndex = intIndex
                End If

            Next

            GetStandardPenColor = intStandardIndex
        End If
    End Function
#End Region

#Region "共通色データの標準色データへの変換"
    Public Function ChangeDataSetStandardColor(ByRef udtHeader As Header, ByRef udtDataSet As DataSet, ByRef blnJWC As Boolean) As DataSet


        ' The result starts as a copy of the structure, but its array fields refer to the caller's
        ' arrays. Every conversion below is therefore also made in udtDataSet itself. Loops start
        ' at 1 to skip slot 0, and udtDrawOrder is left as it is.
        ChangeDataSetStandardColor = udtDataSet

        Dim intIndex As Integer

        For intIndex = 1 To UBound(udtDataSet.udtLineData)
            ChangeDataSetStandardColor.udtLineData(intIndex).udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtLineData(intIndex).udtAttribute.shtPenColor, blnJWC)
        Next

        For intIndex = 1 To UBound(udtDataSet.udtCircleData)
            ChangeDataSetStandardColor.udtCircleData(intIndex).udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtCircleData(intIndex).udtAttribute.shtPenColor, blnJWC)
        Next
        For intIndex = 1 To UBound(udtDataSet.udtDotData)
            ChangeDataSetStandardColor.udtDotData(intIndex).udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtDotData(intIndex).udtAttribute.shtPenColor, blnJWC)
        Next

        For intIndex = 1 To UBound(udtDataSet.udtTextData)
            ChangeDataSetStandardColor.udtTextData(intIndex).udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtTextData(intIndex).udtAttribute.shtPenColor, blnJWC)
        Next

        ' A measure carries nine attributes, and each is converted separately with the same header
        ' palette and blnJWC flag.
        For intIndex = 1 To UBound(udtDataSet.udtMeasureData)


            ChangeDataSetStandardColor.udtMeasureData(intIndex).udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtMeasureData(intIndex).udtAttribute.shtPenColor, blnJWC)
            ChangeDataSetStandardColor.udtMeasureData(intIndex).udtLineMember.udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtMeasureData(intIndex).udtLineMember.udtAttribute.shtPenColor, blnJWC)
            ChangeDataSetStandardColor.udtMeasureData(intIndex).udtTextMember.udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtMeasureData(intIndex).udtTextMember.udtAttribute.shtPenColor, blnJWC)
            ChangeDataSetStandardColor.udtMeasureData(intIndex).udtSenHo1.udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtMeasureData(intIndex).udtSenHo1.udtAttribute.shtPenColor, blnJWC)
            ChangeDataSetStandardColor.udtMeasureData(intIndex).udtSenHo2.udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtMeasureData(intIndex).udtSenHo2.udtAttribute.shtPenColor, blnJWC)
            ChangeDataSetStandardColor.udtMeasureData(intIndex).udtTen1.udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtMeasureData(intIndex).udtTen1.udtAttribute.shtPenColor, blnJWC)
            ChangeDataSetStandardColor.udtMeasureData(intIndex).udtTen2.udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtMeasureData(intIndex).udtTen2.udtAttribute.shtPenColor, blnJWC)
            ChangeDataSetStandardColor.udtMeasureData(intIndex).udtTenHo1.udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtMeasureData(intIndex).udtTenHo1.udtAttribute.shtPenColor, blnJWC)
            ChangeDataSetStandardColor.udtMeasureData(intIndex).udtTenHo2.udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtMeasureData(intIndex).udtTenHo2.udtAttribute.shtPenColor, blnJWC)


        Next
        For intIndex = 1 To UBound(udtDataSet.udtBlockData)
            ChangeDataSetStandardColor.udtBlockData(intIndex).udtAttribute.shtPenColor = _
            GetStandardPenColor(udtHeader, udtDataSet.udtBlockData(intIndex).udtAttribute.shtPenColor, blnJWC)
        Next


    End Function
#End Region

#Region "JWWデータの標準色データへの変換"
    Public Function ChangeJwwDataStandardColor(ByRef udtJwwData As JwwData, _
                                               Optional ByRef blnJWC As Boolean = False) As JwwData

        Dim intIndex As Integer
        ' Converts the top-level data set, then each list entry from index 1: both the entry's own
        ' attribute and its nested data set. As in ChangeDataSetStandardColor, the returned value
        ' shares arrays with udtJwwData, so the argument is converted too. The header palette
        ' itself is not changed. blnJWC defaults to False, which keeps colours 0 to 9 as they are.
        ChangeJwwDataStandardColor = udtJwwData

        ChangeJwwDataStandardColor.udtDrawData.udtDataSet = ChangeDataSetStandardColor(udtJwwData.udtHeader, udtJwwData.udtDrawData.udtDataSet, blnJWC)

        For intIndex = 1 To UBound(udtJwwData.udtDrawData.udtListData)
            ChangeJwwDataStandardColor.udtDrawData.udtListData(intIndex).udtAttribute.shtPenColor = _
               GetStandardPenColor(udtJwwData.udtHeader, udtJwwData.udtDrawData.udtListData(intIndex).udtAttribute.shtPenColor, blnJWC)
            ChangeJwwDataStandardColor.udtDrawData.udtListData(intIndex).udtDataSet = ChangeDataSetStandardColor(udtJwwData.udtHeader, udtJwwData.udtDrawData.udtListData(intIndex).udtDataSet, blnJWC)

        Next

    End Function
#End Region

#Region "文字の半角・全角の判断"
    Public Function JudgeCharacterWidth(ByRef strCharacter As String) As Boolean

        ' Returns True only when the whole string already equals its full-width form from StrConv
        ' with VbStrConv.Wide, so any half-width character gives False. A first character of
        ' carriage return, line feed, backslash, tab, apostrophe or double quote returns False
        ' before that test. Only the first character is screened this way.
        JudgeCharacterWidth = False

        Select Case Left(strCharacter, 1)
            Case Chr(13), Chr(10), Chr(92), Chr(9), Chr(39), Chr(34)

                Exit Function

        End Select
        If strCharacter = StrConv(strCharacter, VbStrConv.Wide, 0) Then
            JudgeCharacterWidth = True
        End If

    End Function
#End Region

#Region "線データ削除処理"
    '----線データ削除処理</summary>
    '
    '指定した番号の線データを削除する。
    Public Function DeleteLineData(ByRef udtDataSet As DataSet, ByRef intDataNumber As Integer) As Boolean

        Dim intIndex As Integer

        Dim intLineDataNumber As Integer

        'データ数の取得
        intLineDataNumber = UBound(udtDataSet.udtLineData)

        If intDataNumber = 0 Or intDataNumber > intLineDataNumber Then

            DeleteLineData = False
            Exit Function

        End If

        For intIndex = intDataNumber To intLineDataNumber - 1
            udtDataSet.udtLineData(intIndex) = udtDataSet.udtLineData(intIndex + 1)
        Next

        ReDim Preserve udtDataSet.udtLineData(intLineDataNumber - 1)

        ' Runs after the array has shrunk and edits only udtDrawOrder: it removes (DATA_LINE, n)
        ' and renumbers later line entries. This function returns True whether or not a matching
        ' entry was found.
        DeleteDrawOrder(udtDataSet, DATA_LINE, intDataNumber)
        DeleteLineData = True

    End Function
#End Region

#Region "円弧データ削除処理"
    '----円弧データ削除処理</summary>
    '
    '指定した番号の円弧データを削除する。
    Public Function DeleteCircleData(ByRef udtDataSet As DataSet, ByRef intDataNumber As Integer) As Boolean

        Dim intIndex As Integer

        Dim intCircleDataNumber As Integer

        'データ数の取得
        intCircleDataNumber = UBound(udtDataSet.udtCircleData)

        ' Same shift-and-shrink as DeleteLineData. Deleting the only arc leaves upper bound 0, the
        ' empty state.
        If intDataNumber = 0 Or intDataNumber > intCircleDataNumber Then

            DeleteCircleData = False
            Exit Function

        End If

        For intIndex = intDataNumber To intCircleDataNumber - 1
            udtDataSet.udtCircleData(intIndex) = udtDataSet.udtCircleData(intIndex + 1)
        Next

        ReDim Preserve udtDataSet.udtCircleData(intCircleDataNumber - 1)
        DeleteDrawOrder(udtDataSet, DATA_CIRCLE, intDataNumber)
        DeleteCircleData = True

    End Function
#End Region

#Region "点データ削除処理"
    '----点データ削除処理</summary>
    '
    '指定した番号の点データを削除する。
    Public Function DeleteDotData(ByRef udtDataSet As DataSet, ByRef intDataNumber As Integer) As Boolean

        Dim intIndex As Integer
        Dim intDotDataNumber As Integer

        'データ数の取得
        intDotDataNumber = UBound(udtDataSet.udtDotData)

        ' The number is checked against the point count taken before any shift. The draw-order
        ' entry is removed only after the array is compacted.
        If intDataNumber = 0 Or intDataNumber > intDotDataNumber Then

            DeleteDotData = False
            Exit Function

        End If

        For intIndex = intDataNumber To intDotDataNumber - 1
            udtDataSet.udtDotData(intIndex) = udtDataSet.udtDotData(intIndex + 1)
        Next

        ReDim Preserve udtDataSet.udtDotData(intDotDataNumber - 1)

        DeleteDrawOrder(udtDataSet, DATA_DOT, intDataNumber)
        DeleteDotData = True


        End Function
#End Region

#Region "文字データ削除処理"
    '----文字データ削除処理</summary>
    '
    '指定した番号の文字データを削除する。
    Public Function DeleteTextData(ByRef udtDataSet As DataSet, ByRef intDataNumber As Integer) As Boolean

        Dim intIndex As Integer
        Dim intTextDataNumber As Integer

        'データ数の取得
        intTextDataNumber = UBound(udtDataSet.udtTextData)

        ' Shifting by whole structures moves each text's strings along with its coordinates.
        If intDataNumber = 0 Or intDataNumber > intTextDataNumber Then

            DeleteTextData = False
            Exit Function

        End If

        For intIndex = intDataNumber To intTextDataNumber - 1
            udtDataSet.udtTextData(intIndex) = udtDataSet.udtTextData(intIndex + 1)
        Next

        ReDim Preserve udtDataSet.udtTextData(intTextDataNumber - 1)

        DeleteDrawOrder(udtDataSet, DATA_TEXT, intDataNumber)
        DeleteTextData = True


        End Function
#End Region

#Region "測量データ削除処理"
    '----測量データ削除処理</summary>
    '
    '指定した番号の測量データを削除する。
    Public Function DeleteMeasureData(ByRef udtDataSet As DataSet, ByRef intDataNumber As Integer) As Boolean

        Dim intIndex As Integer
        Dim intMeasureDataNumber As Integer

        'データ数の取得
        intMeasureDataNumber = UBound(udtDataSet.udtMeasureData)

        ' Each measure moves as one element, embedded lines, text and points included. Its single
        ' draw-order entry is removed afterwards.
        If intDataNumber = 0 Or intDataNumber > intMeasureDataNumber Then

            DeleteMeasureData = False
            Exit Function

        End If

        For intIndex = intDataNumber To intMeasureDataNumber - 1
            udtDataSet.udtMeasureData(intIndex) = udtDataSet.udtMeasureData(intIndex + 1)
        Next

        ReDim Preserve udtDataSet.udtMeasureData(intMeasureDataNumber - 1)
        DeleteDrawOrder(udtDataSet, DATA_MEASURE, intDataNumber)
        DeleteMeasureData = True


    End Function
#End Region

#Region "ソリッドデータ削除処理"
    '----ソリッドデータ削除処理</summary>
    '
    '指定した番号のソリッドデータを削除する。
    Public Function DeleteSolidData(ByRef udtDataSet As DataSet, ByRef intDataNumber As Integer) As Boolean

        Dim intIndex As Integer
        Dim intSolidDataNumber As Integer

        'データ数の取得
        intSolidDataNumber = UBound(udtDataSet.udtSolidData)

        ' A rejected number leaves both the solid array and the draw order unchanged.
        If intDataNumber = 0 Or intDataNumber > intSolidDataNumber Then

            DeleteSolidData = False
            Exit Function

        End If

        For intIndex = intDataNumber To intSolidDataNumber - 1
            udtDataSet.udtSolidData(intIndex) = udtDataSet.udtSolidData(intIndex + 1)
        Next

        ReDim Preserve udtDataSet.udtSolidData(intSolidDataNumber - 1)

        DeleteDrawOrder(udtDataSet, DATA_SOLID, intDataNumber)
        DeleteSolidData = True

    End Function
#End Region

#Region "ブロックデータ削除処理"
    '----ブロックデータ削除処理</summary>
    '
    '指定した番号のブロックデータを削除する。
    Public Function DeleteBlockData(ByRef udtDataSet As DataSet, ByRef intDataNumber As Integer) As Boolean

        Dim intIndex As Integer
        Dim intBlockDataNumber As Integer

        'データ数の取得
        intBlockDataNumber = UBound(udtDataSet.udtBlockData)

        ' Blocks follow the same rule: only indices 1 to the count are accepted, and later blocks
        ' move down by one.
        If intDataNumber = 0 Or intDataNumber > intBlockDataNumber Then

            DeleteBlockData = False
            Exit Function

        End If

        For intIndex = intDataNumber To intBlockDataNumber - 1
            udtDataSet.udtBlockData(intIndex) = udtDataSet.udtBlockData(intIndex + 1)
        Next

        ReDim Preserve udtDataSet.udtBlockData(intBlockDataNumber - 1)

        DeleteDrawOrder(udtDataSet, DATA_BLOCK, intDataNumber)
        DeleteBlockData = True


    End Function
#End Region

#Region "データセット内容クリア処理"
    Public Function ClearTypeData(ByRef udtDataSet As DataSet, ByRef intDataType As Integer) As DataSet

        ' Returns a changed copy; udtDataSet itself is not modified. The chosen kind's array is
        ' reset to slot 0 only, its former count is saved in intArraySave, and that kind's entries
        ' are then removed from the draw order.
        ClearTypeData = CopyDataSet(udtDataSet)

        Dim intIndex As Integer
        Dim intArraySave As Integer

        Select Case intDataType
            Case DATA_LINE
                intArraySave = UBound(ClearTypeData.udtLineData)
                ReDim ClearTypeData.udtLineData(0)
            Case DATA_CIRCLE
                intArraySave = UBound(ClearTypeData.udtCircleData)
                ReDim ClearTypeData.udtCircleData(0)
            Case DATA_DOT
                intArraySave = UBound(ClearTypeData.udtDotData)
                ReDim ClearTypeData.udtDotData(0)
            Case DATA_TEXT
                intArraySave = UBound(ClearTypeData.udtTextData)
                ReDim ClearTypeData.udtTextData(0)
            Case DATA_SOLID
                intArraySave = UBound(ClearTypeData.udtSolidData)
                ReDim ClearTypeData.udtSolidData(0)
            Case DATA_MEASURE
                intArraySave = UBound(ClearTypeData.udtMeasureData)
                ReDim ClearTypeData.udtMeasureData(0)

            Case DATA_BLOCK
                intArraySave = UBound(ClearTypeData.udtBlockData)
                ReDim ClearTypeData.udtBlockData(0)

        End Select

        Dim intClearIndex As Integer
        intClearIndex = 1
        ' Compacts the copy in place. Entries of other kinds move down to slots 1, 2 and onward in
        ' their original order. Their indices stay valid because the other arrays are untouched.
        For intIndex = 1 To UBound(udtDataSet.udtDrawOrder)
            If udtDataSet.udtDrawOrder(intIndex).intDataType <> intDataType Then
                ClearTypeData.udtDrawOrder(intClearIndex) = udtDataSet.udtDrawOrder(intIndex)
                intClearIndex = intClearIndex + 1
            End If
        Next

        ' Cuts off the tail left by compaction. With 7 entries of which 3 are arcs, the four kept
        ' entries sit in slots 1 to 4 and the upper bound becomes 7 - 3 = 4. This relies on the
        ' kind's entry count equaling its former element count. For a code that matches no Case,
        ' intArraySave stays 0 and nothing is cut.
        ReDim Preserve ClearTypeData.udtDrawOrder(UBound(udtDataSet.udtDrawOrder) - intArraySave)

    End Function
#End Region

    '描画順序データ処理

    '----描画順データ削除処理</summary>
    '
    '指定した種類、データ番号の図形の描画順データを削除する。
    '見つからない場合は False を返す。
#Region "描画順序データ削除処理"
    Private Function DeleteDrawOrder(ByRef udtDataSet As DataSet, ByRef intDataType As Integer, _
                                    ByRef intDataNumber As Integer) As Boolean

        Dim intIndex As Integer
        Dim intDrawOrderArray As Integer


        ' The search starts at intDataNumber. While entries of one kind appear in ascending index
        ' order, the entry for the k-th element cannot sit before slot k. If no entry matches, the
        ' loop ends with intIndex one past the upper bound, which the next test reports as not
        ' found.
        For intIndex = intDataNumber To UBound(udtDataSet.udtDrawOrder)
            If intDataNumber = udtDataSet.udtDrawOrder(intIndex).lngDataTypeOrder _
                And udtDataSet.udtDrawOrder(intIndex).intDataType = intDataType Then
                Exit For
            End If
        Next

        intDrawOrderArray = intIndex
        If UBound(udtDataSet.udtDrawOrder) < intDrawOrderArray Then
            DeleteDrawOrder = False
            Exit Function
        End If

        For intIndex = intDrawOrderArray To UBound(udtDataSet.udtDrawOrder) - 1
            udtDataSet.udtDrawOrder(intIndex) = udtDataSet.udtDrawOrder(intIndex + 1)
            If udtDataSet.udtDrawOrder(intIndex).intDataType = intDataType Then
                udtDataSet.udtDrawOrder(intIndex).lngDataTypeOrder = udtDataSet.udtDrawOrder(intIndex).lngDataTypeOrder - 1
            End If
        Next

        ReDim Preserve udtDataSet.udtDrawOrder(UBound(udtDataSet.udtDrawOrder) - 1)
        DeleteDrawOrder = True

    End Function
#End Region

#Region "レイヤーの表示ＯＮ OFF 判定"
    Public Function JudgeLayer(ByRef udtAttribute As Attribute, ByRef udtHeader As Header) As Integer

        Dim intCalculation As Integer
        Dim intGLayerONOFF As Integer

        ' Combines the group state and the layer state with a bitwise And. A result of 1 to 3 is
        ' returned as it is. A zero result returns 0 when either state is 0, and 1 when both are
        ' nonzero but share no bit, as with group state 2 and layer state 1. A result above 3
        ' matches no Case and returns 0. Both attribute indices must lie in 0 to 15.
        intGLayerONOFF = udtHeader.intGlay(udtAttribute.shtGLayer)

        intCalculation = udtHeader.intGlay(udtAttribute.shtGLayer) And udtHeader.intLay(udtAttribute.shtGLayer, udtAttribute.shtLayer)

        Select Case intCalculation
            Case 1, 2, 3
                JudgeLayer = intCalculation
            Case 0
                If intGLayerONOFF = 0 Or (udtHeader.intLay(udtAttribute.shtGLayer, udtAttribute.shtLayer)) = 0 Then
                    JudgeLayer = 0
                Else
                    JudgeLayer = 1
                End If

        End Select

    End Function
#End Region

#Region "テンポラリファイル名取得"
    Public Function GetTempFileName(Optional ByVal strExtension As String = "") As String

        'テンポラリフォルダのフルパス取得
        Dim strTempPath As String
        ' Reads the TEMP environment variable. When it is empty or missing, the function returns
        ' an empty string and builds no name.
        strTempPath = Environ("TEMP")

        GetTempFileName = ""
        If strTempPath = "" Then

            Exit Function
        End If

        '拡張子指定がある場合は"."付ける
        If strExtension <> "" Then
            strExtension = "." & strExtension
        End If

        'ダブらないように、DateとTimeを文字連結
        Do
            ' The name is "Data" plus the current time to the second and the optional extension,
            ' for example 14 digits followed by ".tmp" for extension "tmp". Now is read again on
            ' every pass, so while a file or folder of that name exists, the loop keeps trying
            ' until the clock reaches a new second. The file is only named here, not created.
            GetTempFileName = strTempPath & "\" & "Data" & Format(Now, "yyyyMMddhhmmss") & strExtension
        Loop While Dir(GetTempFileName, FileAttribute.Directory) <> ""

    End Function
#End Region

End Module
