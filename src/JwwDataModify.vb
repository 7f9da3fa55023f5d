Option Strict Off
Option Explicit On

Imports Cross.JwwDataGlobal

''' <summary>
''' Transforms and expands the drawing entities of a parsed drawing file: lines, arcs and ellipses,
''' dots, text, solids, dimensions and block references. ModifyDataSet is the hub. It first
''' re-places each block reference with ModifyBlock or, when a rotated block meets a non-unit scale,
''' expands it through BlockToDataSet, which calls ModifyDataSet back, so the two recurse. It then
''' passes every remaining entity through its own Modify function, and all of these send coordinates
''' through MovePoint. Solids, dimensions and blocks can also be flattened into DataSets of simple
''' entities, ellipses and markers into point lists for PointToPointF, and whole-text placeholder
''' codes can be replaced with file name, dates, memo, scale or edit time. The module keeps no state
''' of its own; DataSet entity arrays are walked from index 1, while point arrays built here start
''' at 0.
''' </summary>
Module JwwDataModify
    
    ''--------------------------------------------------------------------------
    '' Name: CircleSolidToDataSet
    '' Date: 2005/02/10
    '' Arg : udtSolid, Solid, input, 変換元円弧ソリッド
    '' Ret : Dataset, output, 変換後データセット
    '' Text: Solidを変換されたDataSetを作成する
    ''--------------------------------------------------------------------------
    Public Function CircleSolidToDataSet(ByRef udtSolid As Solid) As DataSet
        ' The result always gets the arc itself as a circle entry. Pen style 101 then adds one or
        ' two straight segments chosen by dbl3Y, and pen styles 105 and 106 add an inner arc plus
        ' two joining segments. Any other pen style yields only the arc. The with-blocks reuse
        ' udtSen between AddLineData calls, so a field that is not reassigned carries over into
        ' the next segment.
        Dim intI As Integer
        Dim udtSen As Sen
        Dim udtEnko As Enko
        Dim udtPoints1() As Point
        Dim udtPoints2() As Point
        
        ''ＤａｔａＳｅｔクリア
        CircleSolidToDataSet.Initialize(0)
        
        ''円弧ソリッドを円に変換してデータセットに追加
        With udtEnko
            ''円弧を表す構造体へ代入
            .udtAttribute = udtSolid.udtAttribute
            ' A solid stores an arc in its point fields: StartX/StartY hold the centre, EndX the
            ' radius, EndY the flatness, 2X the tilt, 2Y the start angle and 3X the sweep. dbl3Y
            ' is not part of the arc; below it selects the boundary variant or gives the inner
            ' radius. GetEllipseDataFromSolid and ModifySolid use the same mapping.
            .dblStartX = udtSolid.dblStartX
            .dblStartY = udtSolid.dblStartY
            .dblHankei = udtSolid.dblEndX
            .dblHenpeiritsu = udtSolid.dblEndY
            .dblKatamukiKaku = udtSolid.dbl2X
            .dblKaishiKaku = udtSolid.dbl2Y
            .dblEnkoKaku = udtSolid.dbl3X
                
            ''全円の場合全円フラグセット
            If System.Math.Abs(System.Math.Abs(.dblEnkoKaku) - PAI2) <= ZERO Then .intZenEnFlg = 1

            ''円データセットに追加
            AddCircleData(CircleSolidToDataSet, udtEnko)
        End With
        
        ''線分ソリッドを線分に変換
        With udtSen
            ''属性コピー
            .udtAttribute = udtSolid.udtAttribute
            
            ''変換
            Select Case udtEnko.udtAttribute.bytPenStyle
                ' GetOutLineSolidPoints returns the sampled arc followed by one extra element, the
                ' point where the tangents at both arc ends meet. So index 0 is the first sampled
                ' arc point, UBound-1 the last arc point and UBound the tangent crossing.
                Case 101
                ''円弧ソリッド
                    udtPoints1 = GetOutLineSolidPoints(udtEnko)
                    .dblStartX = udtPoints1(0).dblX
                    .dblStartY = udtPoints1(0).dblY

                    ' Values of dbl3Y other than 0, 5 and -1 add no segments, leaving the arc
                    ' alone in the result.
                    Select Case udtSolid.dbl3Y
                        ' The first segment runs from the arc start to the centre. The second
                        ' reassigns only the start, so it runs from the last arc point to the same
                        ' centre, which closes a pie-shaped outline.
                        Case 0
                        ''両端
                            .dblEndX = udtEnko.dblStartX
                            .dblEndY = udtEnko.dblStartY

                            '始点−円中心
                            AddLineData(CircleSolidToDataSet, udtSen)

                            .dblStartX = udtPoints1(UBound(udtPoints1) - 1).dblX
                            .dblStartY = udtPoints1(UBound(udtPoints1) - 1).dblY

                            ''円中心-終点
                            AddLineData(CircleSolidToDataSet, udtSen)

                        ' A single chord from the first to the last arc point.
                        Case 5
                        ''始点側
                            .dblEndX = udtPoints1(UBound(udtPoints1) - 1).dblX
                            .dblEndY = udtPoints1(UBound(udtPoints1) - 1).dblY

                            ''始点−終点
                            AddLineData(CircleSolidToDataSet, udtSen)

                        ' The first segment ends at the tangent crossing. The second keeps that
                        ' end and moves the start to the last arc point, so both segments meet at
                        ' the crossing point.
                        Case -1
                        ''終点側
                            .dblEndX = udtPoints1(UBound(udtPoints1)).dblX
                            .dblEndY = udtPoints1(UBound(udtPoints1)).dblY

                            ''始点−終点
                            AddLineData(CircleSolidToDataSet, udtSen)

                            .dblStartX = udtPoints1(UBound(udtPoints1) - 1).dblX
                            .dblStartY = udtPoints1(UBound(udtPoints1) - 1).dblY

                            '始点−円中心
                            AddLineData(CircleSolidToDataSet, udtSen)
                    End Select
            
                ' The outer arc's two end points are taken before the radius is replaced, because
                ' udtEnko is changed in place below. For a full circle no joining segments are
                ' drawn, only the two concentric curves.
                Case 105, 106
                '円中心最外円
                    ''外周点取得
                    udtPoints1 = GetCircleEdgePoints(udtEnko)
                  
                    ''方向性を付加する
                    If udtEnko.udtAttribute.bytPenStyle = 106 Then
                        ' Only pen style 106 rescales the flatness so the inner curve's minor axis
                        ' shrinks by the same amount as its major axis. Example: radius 10,
                        ' flatness 0.5 and inner radius 6 give (10 × -0.5 + 6) / 6 = 1/6. The new
                        ' minor axis is 6 × 1/6 = 1, which is the old 5 minus the same 4. dbl3Y is
                        ' the divisor here.
                        udtEnko.dblHenpeiritsu = ((udtEnko.dblHankei * (udtEnko.dblHenpeiritsu - 1)) + udtSolid.dbl3Y) / udtSolid.dbl3Y
                    End If
                    ' Must follow the flatness step, which reads the outer radius before it is
                    ' overwritten with the inner radius from dbl3Y.
                    udtEnko.dblHankei = udtSolid.dbl3Y

                    ''内周円追加
                    AddCircleData(CircleSolidToDataSet, udtEnko)

                    ''全円の場合は接続線分はなし
                    If udtEnko.intZenEnFlg = 0 Then
                        ''内外周点取得
                        udtPoints2 = GetCircleEdgePoints(udtEnko)
                    
                        ' Index 0 joins the two start points and index 1 the two end points,
                        ' giving the band's radial edges.
                        For intI = 0 To 1
                            ''座標
                            .dblStartX = udtPoints1(intI).dblX
                            .dblStartY = udtPoints1(intI).dblY
                            .dblEndX = udtPoints2(intI).dblX
                            .dblEndY = udtPoints2(intI).dblY
                                
                            ''線分追加
                            AddLineData(CircleSolidToDataSet, udtSen)
                        Next intI
                    End If
            End Select
        End With
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetCircleEdgePoints
    '' Date: 2005/02/10
    '' Arg : udtCircle, Enko, input, 円構造体
    '' Ret : Pointn(), output, 外周点配列
    '' Text: 円の外周点を求める
    ''--------------------------------------------------------------------------
    Public Function GetCircleEdgePoints(ByRef udtCircle As JwwDataGlobal.Enko) As Point()
        ' Returns exactly two points: the arc's start (index 0) and its end at start plus sweep
        ' (index 1). Each is first placed in ellipse-local coordinates as (r·cos t, r·flatness·sin
        ' t), then rotated by the tilt and shifted to the centre. Example: centre (1,1), radius 2,
        ' flatness 1, tilt 0 and start angle 0 give a start point of (3,1). The full-circle flag
        ' is ignored, so a full circle yields two coincident points.
        Dim dblSin As Double
        Dim dblCos As Double
        ' The two angles are held as Single, so they carry single-precision rounding before the
        ' Double trigonometry.
        Dim dblAngle(1) As Single
        Dim dblX As Double
        Dim dblY As Double
        Dim intI As Integer
        Dim udtPoints(1) As Point
                
        dblAngle(0) = udtCircle.dblKaishiKaku
        dblAngle(1) = dblAngle(0) + udtCircle.dblEnkoKaku

        dblSin = System.Math.Sin(udtCircle.dblKatamukiKaku)
        dblCos = System.Math.Cos(udtCircle.dblKatamukiKaku)

        For intI = 0 To 1
            dblX = udtCircle.dblHankei * System.Math.Cos(dblAngle(intI))
            dblY = udtCircle.dblHankei * udtCircle.dblHenpeiritsu * System.Math.Sin(dblAngle(intI))
                    
            ''ローカル座標→グローバル座標
            udtPoints(intI).dblX = dblX * dblCos - dblY * dblSin + udtCircle.dblStartX
            udtPoints(intI).dblY = dblX * dblSin + dblY * dblCos + udtCircle.dblStartY
        Next intI
        
        GetCircleEdgePoints = udtPoints
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetMarkerPoints
    '' Date: 2005/02/10
    '' Arg : dblStartX, Double, input, 開始座標Ｘ
    '' Arg : dblStartY, Double, input, 開始座標Ｙ
    '' Arg : intCode, Integer, input, マーカーコード
    '' Ret : Point(), output, 外周点配列
    '' Text: マーカーを表す外周点を求める
    ''--------------------------------------------------------------------------
    Public Function GetMarkerPoints(ByRef dblStartX As Double, ByRef dblStartY As Double, ByRef intCode As Integer) As Point()
        ' The number of points depends on the code: 3 for the triangles, 4 for the square and the
        ' crosses, 2 for the diagonal stroke, 6 for the asterisk, a mirrored arc for code 8 and 1
        ' for anything else. All offsets are fixed drawing units around the given point and are
        ' not scaled.
        Dim udtEnko As JwwDataGlobal.Enko
        Dim udtPoints() As Point
        Dim intI As Integer
        
        Select Case intCode
                
            Case 1, 6, 9, 11
            
                ''三角
                ReDim udtPoints(2)
                ' This triangle has its apex at the given point, with its 2.5-unit base 7.5 units
                ' to the left (negative X).
                udtPoints(0).dblX = dblStartX - 7.5
                udtPoints(0).dblY = dblStartY + 1.25

                udtPoints(1).dblX = dblStartX
                udtPoints(1).dblY = dblStartY

                udtPoints(2).dblX = dblStartX - 7.5
                udtPoints(2).dblY = dblStartY - 1.25
                
            ' A 2.5-unit square centred on the point, with vertices listed counter-clockwise from
            ' the lower left.
            Case -5, 2, 5
            ''四角
                ReDim udtPoints(3)
                udtPoints(0).dblX = dblStartX - 1.25
                udtPoints(0).dblY = dblStartY - 1.25

                udtPoints(1).dblX = dblStartX + 1.25
                udtPoints(1).dblY = dblStartY - 1.25

                udtPoints(2).dblX = dblStartX + 1.25
                udtPoints(2).dblY = dblStartY + 1.25

                udtPoints(3).dblX = dblStartX - 1.25
                udtPoints(3).dblY = dblStartY + 1.25
            
            ' GetEllipsePoints samples an arc of radius 1.75 whose centre is 1.75 to the right, so
            ' a full circle of this size passes through the given point. The array is then
            ' extended with a point-mirrored copy.
            Case 8
                ''円
                With udtEnko
                    .dblStartX = dblStartX + 1.75
                    .dblStartY = dblStartY
                    .dblKaishiKaku = PAI0R5
                    .dblEnkoKaku = PAI0R5
                    .dblHankei = 1.75
                    .intZenEnFlg = 0
                    .dblHenpeiritsu = 1
                    udtPoints = GetEllipsePoints(udtEnko)
                End With
                
                ' With n+1 sampled points (indexes 0..n), the upper bound becomes 2n. The loop
                ' fills n+1..2n with the reflections through the given point of points n-1 down to
                ' 0. Example: n = 3 gives bound 6, and indexes 4, 5 and 6 mirror 2, 1 and 0, while
                ' point 3 stays shared. The bound is always even, so the division by 2 is exact.
                ReDim Preserve udtPoints(UBound(udtPoints) * 2)
                For intI = UBound(udtPoints) / 2 + 1 To UBound(udtPoints)
                    udtPoints(intI).dblX = -udtPoints(UBound(udtPoints) - intI).dblX + dblStartX * 2
                    udtPoints(intI).dblY = -udtPoints(UBound(udtPoints) - intI).dblY + dblStartY * 2
                Next
                        
            ' Two points form a single diagonal stroke of half-length about 3.54 through the
            ' point.
            Case 10
                ''斜交差
                ReDim udtPoints(1)
                udtPoints(0).dblX = dblStartX + 2.5
                udtPoints(0).dblY = dblStartY + 2.5

                udtPoints(1).dblX = dblStartX - 2.5
                udtPoints(1).dblY = dblStartY - 2.5
            
            ' Three strokes of half-length 1.25 through the point: points 0–1 are vertical, and
            ' 2–3 and 4–5 are tilted so their Y and X offsets are in the ratio 0.625 : 1.08253,
            ' giving 60 degrees between the strokes.
            Case -1
                ''米
                ReDim udtPoints(5)
                udtPoints(0).dblX = dblStartX
                udtPoints(0).dblY = dblStartY - 1.25

                udtPoints(1).dblX = dblStartX
                udtPoints(1).dblY = dblStartY + 1.25

                udtPoints(2).dblX = dblStartX + 1.08253
                udtPoints(2).dblY = dblStartY + 0.625

                udtPoints(3).dblX = dblStartX - 1.08253
                udtPoints(3).dblY = dblStartY - 0.625

                udtPoints(4).dblX = dblStartX + 1.08253
                udtPoints(4).dblY = dblStartY - 0.625

                udtPoints(5).dblX = dblStartX - 1.08253
                udtPoints(5).dblY = dblStartY + 0.625
                
            ' Points 0–1 form the vertical bar and 2–3 the horizontal bar, each with half-length
            ' 1.25.
            Case -4
            ''十字
                ReDim udtPoints(3)
                udtPoints(0).dblX = dblStartX
                udtPoints(0).dblY = dblStartY - 1.25

                udtPoints(1).dblX = dblStartX
                udtPoints(1).dblY = dblStartY + 1.25

                udtPoints(2).dblX = dblStartX + 1.25
                udtPoints(2).dblY = dblStartY

                udtPoints(3).dblX = dblStartX - 1.25
                udtPoints(3).dblY = dblStartY
        
            ' An equilateral triangle with its apex up, centred on the point. Every vertex is
            ' about 1.6667 from the centre, since 1.4434² + 0.8333² ≈ 1.6667².
            Case -6
            ''三角
                ReDim udtPoints(2)
                udtPoints(0).dblX = dblStartX
                udtPoints(0).dblY = dblStartY + 1.6667

                udtPoints(1).dblX = dblStartX - 1.4434
                udtPoints(1).dblY = dblStartY - 0.8333

                udtPoints(2).dblX = dblStartX + 1.4434
                udtPoints(2).dblY = dblStartY - 0.8333
        
            ' Two diagonal strokes, 0–1 and 2–3. Each end lies 0.8839 × √2 ≈ 1.25 from the point,
            ' matching the upright cross.
            Case -7
            ''斜十字
                ReDim udtPoints(3)
                udtPoints(0).dblX = dblStartX + 0.8839
                udtPoints(0).dblY = dblStartY + 0.8839

                udtPoints(1).dblX = dblStartX - 0.8839
                udtPoints(1).dblY = dblStartY - 0.8839

                udtPoints(2).dblX = dblStartX + 0.8839
                udtPoints(2).dblY = dblStartY - 0.8839

                udtPoints(3).dblX = dblStartX - 0.8839
                udtPoints(3).dblY = dblStartY + 0.8839
                
            ' This branch also catches any unlisted code, so the result always has at least one
            ' point.
            Case Else
            ''上記を含まない場合、点
                ReDim udtPoints(0)
                udtPoints(0).dblX = dblStartX
                udtPoints(0).dblY = dblStartY
        End Select

        GetMarkerPoints = udtPoints
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetEllipsePoints
    '' Date: 2005/02/06
    '' Arg : udtEllipse, 楕円型構造体、input、楕円を構成する構造体
    '' Ret : Point, output、Point型構造体の配列
    '' Text: 楕円を構成する点を求める
    ''--------------------------------------------------------------------------
    Public Function GetEllipsePoints(ByRef udtEllipse As JwwDataGlobal.Enko) As JwwDataGlobal.Point()
        ' Samples an ellipse or arc as a polyline from the start angle to the stop angle, in
        ' radians. The angular step is the smaller of flatness and 1/flatness, divided by 10, so
        ' flatter ellipses get finer steps. Example: flatness 1 gives 0.1 rad, and 0.5 or 2 give
        ' 0.05 rad. The last point always lands exactly on the stop angle.
        Dim dblKaishiKaku As Double
        Dim dblStopKaku As Double
        Dim dblX As Double
        Dim dblKeisanX As Double
        Dim dblKeisanY As Double
        Dim dblSin As Double
        Dim dblCos As Double
        Dim dblStartX As Double
        Dim dblStartY As Double
        Dim dblDegree As Double
        Dim dblHankei As Double
        Dim intI As Integer
        Dim udtPoints() As JwwDataGlobal.Point
        
        dblKaishiKaku = 0
        dblStopKaku = PAI2
        dblStartX = udtEllipse.dblStartX
        dblStartY = udtEllipse.dblStartY
        dblHankei = udtEllipse.dblHankei
        
        ' A full circle keeps the 0..PAI2 range. For a negative sweep the range is reversed so
        ' sampling still runs upward from start+sweep to start. Point 0 is then the geometric end
        ' of the arc, which callers that use index 0 and UBound as the arc's ends inherit.
        If udtEllipse.intZenEnFlg <> 1 Then
            ''全円でない場合
            If udtEllipse.dblEnkoKaku > 0 Then
                dblKaishiKaku = udtEllipse.dblKaishiKaku
                dblStopKaku = dblKaishiKaku + udtEllipse.dblEnkoKaku
            Else
                dblStopKaku = udtEllipse.dblKaishiKaku
                dblKaishiKaku = dblStopKaku + udtEllipse.dblEnkoKaku
            End If
            
            ''開始角、終了角が０より小さい時、２πを足し
            ''６．２８以上の時は２πを引く
            dblKaishiKaku = dblKaishiKaku - Int(dblKaishiKaku / PAI2) * PAI2
            ' Int floors, so both angles land in [0, PAI2) even when negative. If the stop then
            ' falls at or below the start, the start is pulled back by PAI2 so the sweep crosses
            ' zero going upward. Equal angles after wrapping therefore give a full turn.
            dblStopKaku = dblStopKaku - Int(dblStopKaku / PAI2) * PAI2

            ''dblKaishiKakuとdblStopKakuの大小関係を
            ''見てdblKaishiKakuより小さい
            ''場合は２πをdblKaishiKakuから引く
            If dblStopKaku <= dblKaishiKaku Then dblKaishiKaku = dblKaishiKaku - PAI2
        End If
                  
        ' Must come before the step is computed: a flatness of 0 would make the step 0, causing a
        ' division by zero when sizing the array and a loop that never reaches the stop angle.
        If udtEllipse.dblHenpeiritsu = 0 Then
        ''変平率が０の場合、点を１個作成
            ReDim udtPoints(0)
            udtPoints(0).dblX = dblStartX
            udtPoints(0).dblY = dblStartY
            GetEllipsePoints = udtPoints
            Exit Function
        End If
        
        ''変平率が1以上（円弧が長円となる）の場合、変平率の逆数を取る
        dblDegree = udtEllipse.dblHenpeiritsu
        ' Taking the reciprocal for flatness above 1 keeps the step at or below 0.1 rad.
        If dblDegree > 1 Then dblDegree = 1 / dblDegree
        
        ''１円／１０分割した小さい方を分割角度として設定
        dblDegree = dblDegree / 10
        
        ''Callで渡す場合、標準モジュール内関数なので複雑化
        ''を避けるためここで計算しておく。
        dblCos = System.Math.Cos(udtEllipse.dblKatamukiKaku)
        dblSin = System.Math.Sin(udtEllipse.dblKatamukiKaku)
        
        dblX = dblKaishiKaku
        ' The upper bound is the count of whole steps plus one, leaving room for the clamped final
        ' point. Example: a span of 0.25 with step 0.1 gives bound 3, filled with samples at 0,
        ' 0.1, 0.2 and the clamped 0.25. intI starts at 0 as an unassigned Integer.
        ReDim udtPoints(Int((dblStopKaku - dblKaishiKaku) / dblDegree) + 1)
        
        ''点を作成
        Do
            ''数学座標系にて計算する
            dblKeisanX = dblHankei * System.Math.Cos(dblX)
            ' The Y term uses radius × flatness, so flatness is the ratio of the second semi-axis
            ' to the first, in the ellipse's own frame before tilt.
            dblKeisanY = dblHankei * udtEllipse.dblHenpeiritsu * System.Math.Sin(dblX)

            ''座標系変換
            udtPoints(intI).dblX = dblKeisanX * dblCos - dblKeisanY * dblSin + dblStartX
            udtPoints(intI).dblY = dblKeisanX * dblSin + dblKeisanY * dblCos + dblStartY

            ' Exact equality works because the advance step below assigns dblStopKaku itself once
            ' the angle would pass it.
            If dblX = dblStopKaku Then
            ''開始角、終了角が一致する時にループを抜ける
                Exit Do
            Else
                intI = intI + 1
                dblX = dblX + dblDegree
                If dblX > dblStopKaku Then dblX = dblStopKaku
            End If
        Loop
        
        GetEllipsePoints = udtPoints
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ModifyCircle
    '' Date: 2005/02/09
    '' Arg : udtCircle, Enko, input, 円構造体
    '' Ret : udtResult, Enko, output, 計算後円構造体
    '' Text: 円構造体に拡大縮小などを与える
    ''--------------------------------------------------------------------------
    Public Function ModifyCircle(ByRef udtCircle As Enko, ByRef dblOriginX As Double, ByRef dblOriginY As Double, Optional ByRef dblOffsetX As Double = 0, Optional ByRef dblOffsetY As Double = 0, Optional ByRef dblScaleX As Double = 1, Optional ByRef dblScaleY As Double = 1, Optional ByRef dblAngle As Double = 0.0#) As Enko
        ' Maps an ellipse or arc through MovePoint's scale-then-rotate transform and returns new
        ' centre, radius, flatness, tilt and start angle. The sweep is copied and only its sign
        ' may change. The ellipse rotated by its tilt and then scaled is written as the quadratic
        ' A·x² + B·x·y + D·y². Its principal axis gives the new tilt, and the form's values along
        ' and across that axis give radius and flatness.
        Dim dblA As Double
        Dim dblB As Double
        Dim dblSin As Double
        Dim dblCos As Double
        Dim dblC As Double
        Dim dblD As Double
        Dim dblKaishiKaku As Double
        Dim udtPoint1 As Point
        
        
        ModifyCircle = udtCircle
        
        ' A flatness of 0 returns the input as it is, centre included, and also avoids the
        ' divisions by flatness below.
        If udtCircle.dblHenpeiritsu = 0 Then Exit Function
        
        With udtCircle
            ''中心座標移動
            udtPoint1 = MovePoint(.dblStartX, .dblStartY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
            ModifyCircle.dblStartX = udtPoint1.dblX
            ModifyCircle.dblStartY = udtPoint1.dblY

            ''楕円の傾き、大きさを計算
            dblSin = Math.Sin(udtCircle.dblKatamukiKaku)
            dblCos = Math.Cos(udtCircle.dblKatamukiKaku)

            ' These coefficients describe the tilted ellipse after scaling and before the rotation
            ' dblAngle, which is added separately afterwards. Example: tilt 0, flatness 1 and
            ' scale (2,1) give A = 1/4, B = 0 and D = 1.
            dblA = (Math.Pow(dblCos, 2) + Math.Pow(dblSin, 2) / Math.Pow(udtCircle.dblHenpeiritsu, 2)) / Math.Pow(dblScaleX, 2)
            dblB = 2 * dblCos * dblSin * (1 - 1 / Math.Pow(udtCircle.dblHenpeiritsu, 2)) / (dblScaleX * dblScaleY)
            dblD = (Math.Pow(dblSin, 2) + Math.Pow(dblCos, 2) / Math.Pow(udtCircle.dblHenpeiritsu, 2)) / Math.Pow(dblScaleY, 2)

            ' A equals D when, for instance, a circle is scaled uniformly. Then B is 0 and Atan
            ' would get 0/0, so a fixed tilt is used instead. The flatness formula below still
            ' yields 1, because at that angle C and the denominator are both (A + D)/2.
            If dblA = dblD Then
                ''Ａ＝Ｄの場合、arctan値は無限大なのでπ/4とする
                ModifyCircle.dblKatamukiKaku = 0.7853981633974475
            Else
                ' Atan/2 gives the principal-axis angle within plus or minus a quarter turn. That
                ' axis may be the shorter one, in which case the flatness computed below comes out
                ' above 1.
                ModifyCircle.dblKatamukiKaku = Math.Atan(dblB / (dblA - dblD)) / 2
            End If

            ''角度分戻さないと、角度の大小比較ができないので加算掛ける
            ModifyCircle.dblKatamukiKaku = ModifyCircle.dblKatamukiKaku + dblAngle

            ''円中心→長径の方向が線分の開始角相当となる
            dblSin = Math.Sin(ModifyCircle.dblKatamukiKaku - dblAngle)
            ' The tilt without dblAngle is used here because A, B and D describe the shape before
            ' that rotation.
            dblCos = Math.Cos(ModifyCircle.dblKatamukiKaku - dblAngle)

            dblC = dblA * Math.Pow(dblCos, 2) + dblB * dblSin * dblCos + dblD * Math.Pow(dblSin, 2)
            ' The flatness is the square root of the form's value along the axis over its value
            ' across it. The radius is the old radius over the square root of C. Continuing the
            ' scale (2,1) example: C = 0.25 and the denominator is D = 1, so flatness 0.5 and
            ' radius 2r. The unit circle becomes an ellipse with semi-axes 2 and 1.
            ModifyCircle.dblHenpeiritsu = Math.Pow(dblC / (dblA * Math.Pow(dblSin, 2) - dblB * dblSin * dblCos + dblD * Math.Pow(dblCos, 2)), 0.5)
            ModifyCircle.dblHankei = Math.Pow(Math.Pow(udtCircle.dblHankei, 2) / dblC, 0.5)

            ''開始角移動
            ''数学座標系に変換してから開始角度を計算する
            dblKaishiKaku = udtCircle.dblKaishiKaku

            ' The start point in the old ellipse's parameter form, (cos s, flatness·sin s), is
            ' first rotated by the old tilt. It is then scaled and rotated by dblAngle minus the
            ' new tilt. Because the new tilt already contains dblAngle, this places the point in
            ' the new ellipse's own frame.
            udtPoint1 = MovePoint(Math.Cos(dblKaishiKaku), Math.Sin(dblKaishiKaku) * udtCircle.dblHenpeiritsu, 0, 0, 0, 0, 1, 1, udtCircle.dblKatamukiKaku)
            udtPoint1 = MovePoint(udtPoint1.dblX, udtPoint1.dblY, 0, 0, 0, 0, dblScaleX, dblScaleY, dblAngle - ModifyCircle.dblKatamukiKaku)
            ' Dividing Y by the new flatness turns the point back into a circle parameter, and its
            ' direction from the origin is the new start angle, as returned by GetAngle.
            ModifyCircle.dblKaishiKaku = GetAngle(0, 0, udtPoint1.dblX, udtPoint1.dblY / ModifyCircle.dblHenpeiritsu)

            ''拡大率の符号が負の場合、角度を反転する
            If dblScaleX * dblScaleY < 0 Then ModifyCircle.dblEnkoKaku = -ModifyCircle.dblEnkoKaku
        End With
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ChangeAngle
    '' Date: 2005/02/09
    '' Arg : dblAngle, Double, input, 角度（数学座標系)
    '' Ret : dblResult, Double, output, 角度（数学座標系）
    '' Text: 座標が反転した場合の適正な角度を返す
    ''--------------------------------------------------------------------------
    Public Function ChangeAngle(ByRef dblAngle As Double, ByRef dblScaleX As Double, ByRef dblScaleY As Double) As Double
        ' Returns the direction angle of (cos a · scaleX, sin a · scaleY), in GetAngle's range.
        ' GetOutLineSolidPoints uses it to convert angles between an ellipse and its circle by
        ' scaling Y by the flatness or its reciprocal. Example: a 45-degree angle with scale (1,
        ' 0.5) becomes Atan(0.5). If both scales are 0, GetAngle's -1 is returned.
        Dim dblX As Double
        Dim dblY As Double
        
        dblX = System.Math.Cos(dblAngle) * dblScaleX
        dblY = System.Math.Sin(dblAngle) * dblScaleY
        
        ChangeAngle = GetAngle(0, 0, dblX, dblY)
        
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ModifyBlock
    '' Date: 2005/02/09
    '' Arg : udtBlock, Block, input, ブロック構造体
    '' Ret : udtResult, Block, output, 計算後ブロック構造体
    '' Text: ブロック構造体に拡大縮小などを与える
    ''--------------------------------------------------------------------------
    Public Function ModifyBlock(ByRef udtBlock As JwwDataGlobal.Block, ByRef dblOriginX As Double, ByRef dblOriginY As Double, Optional ByRef dblOffsetX As Double = 0, Optional ByRef dblOffsetY As Double = 0, Optional ByRef dblScaleX As Double = 1, Optional ByRef dblScaleY As Double = 1, Optional ByRef dblAngle As Double = 0) As Block
        ' Moves the block's base point through MovePoint and folds the transform's scale and
        ' rotation into the block's own scale and rotation fields, keeping the block as a single
        ' reference. ModifyDataSet only calls it when the block is unrotated or the scale is 1;
        ' otherwise it expands the block.
        Dim udtPoint As Point
        
        With udtBlock
            ModifyBlock = udtBlock
            
            ''中心座標移動
            udtPoint = JwwDataModify.MovePoint(.dblBaseX, .dblBaseY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
            ModifyBlock.dblBaseX = udtPoint.dblX
            ModifyBlock.dblBaseY = udtPoint.dblY
    
            ''ブロック拡大率の再計算
            ''オリジナルでは斜めになったりしない
            ModifyBlock.dblScaleX = .dblScaleX * ((dblScaleX * System.Math.Cos(.dblRotation)) + (dblScaleY * System.Math.Sin(.dblRotation)))
            ModifyBlock.dblScaleY = .dblScaleY * ((-dblScaleX * System.Math.Sin(.dblRotation)) + (dblScaleY * System.Math.Cos(.dblRotation)))
            ModifyBlock.dblRotation = .dblRotation + dblAngle
            ' Fix truncates toward zero, so the rotation keeps its sign and stays strictly between
            ' −PAI2 and PAI2. This differs from the Int-based wrapping in GetEllipsePoints, which
            ' always yields a non-negative value.
            ModifyBlock.dblRotation = ModifyBlock.dblRotation - Fix(ModifyBlock.dblRotation / PAI2) * PAI2
        End With
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: SetDataSetLayer
    '' Date: 2005/02/09
    '' Arg : udtDataSet, DataSet, input, ブロック参照のデータセット
    '' Arg : shtGLayer, Short, input, 新グローバルレイヤー番号
    '' Arg : shtLayer, Short, input, 新レイヤー番号
    '' Ret : udtResult, DataSet, output, レイヤー変更後データセット
    '' Text: ブロック参照のデータセット内のレイヤーを変更する
    ''--------------------------------------------------------------------------
    Public Function SetDataSetLayer(ByRef udtDataSet As DataSet, ByRef shtGLayer As Short, ByRef shtLayer As Short) As DataSet
        ' Sets group layer and layer on every line, arc, dot, text, solid and dimension of the
        ' result, from index 1 upward. Block references in udtBlockData keep their layers, since
        ' BlockToDataSet expands them before calling this. The assignments go into the result's
        ' arrays, which start from whatever the assignment of udtDataSet hands over.
        Dim intI As Integer
        
        SetDataSetLayer = udtDataSet
        
        ''線分
        For intI = 1 To UBound(udtDataSet.udtLineData)
            SetDataSetLayer.udtLineData(intI).udtAttribute.shtGLayer = shtGLayer
            SetDataSetLayer.udtLineData(intI).udtAttribute.shtLayer = shtLayer
        Next
        
        ''円、弧
        For intI = 1 To UBound(udtDataSet.udtCircleData)
            SetDataSetLayer.udtCircleData(intI).udtAttribute.shtGLayer = shtGLayer
            SetDataSetLayer.udtCircleData(intI).udtAttribute.shtLayer = shtLayer
        Next
        
        ''点
        For intI = 1 To UBound(udtDataSet.udtDotData)
            SetDataSetLayer.udtDotData(intI).udtAttribute.shtGLayer = shtGLayer
            SetDataSetLayer.udtDotData(intI).udtAttribute.shtLayer = shtLayer
        Next
        
        ''文字
        For intI = 1 To UBound(udtDataSet.udtTextData)
            SetDataSetLayer.udtTextData(intI).udtAttribute.shtGLayer = shtGLayer
            SetDataSetLayer.udtTextData(intI).udtAttribute.shtLayer = shtLayer
        Next
        
        ''ソリッド
        For intI = 1 To UBound(udtDataSet.udtSolidData)
            SetDataSetLayer.udtSolidData(intI).udtAttribute.shtGLayer = shtGLayer
            SetDataSetLayer.udtSolidData(intI).udtAttribute.shtLayer = shtLayer
        Next
        
        ''寸法
        For intI = 1 To UBound(udtDataSet.udtMeasureData)
            SetDataSetLayer.udtMeasureData(intI).udtAttribute.shtGLayer = shtGLayer
            SetDataSetLayer.udtMeasureData(intI).udtAttribute.shtLayer = shtLayer
        Next
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: LineSolidToDataSet
    '' Date: 2005/02/09
    '' Arg : udtSolid, Solid, input, 変換元ソリッド
    '' Ret : Dataset, output, 変換後データセット
    '' Text: Solidを変換されたDataSetを作成する
    ''--------------------------------------------------------------------------
    Public Function LineSolidToDataSet(ByRef udtSolid As Solid) As DataSet
        ' Outlines a four-point solid as a closed quadrilateral visiting Start, End, 2 and 3. Only
        ' the changed coordinates are reassigned between AddLineData calls. Trace: Start→End, then
        ' 2→End, then 2→3, then Start→3.
        Dim udtSen As JwwDataGlobal.Sen

        LineSolidToDataSet.Initialize(0)
        
        With udtSen
            ''属性コピー
            .udtAttribute = udtSolid.udtAttribute
            
            ''線分を追加
            .dblStartX = udtSolid.dblStartX
            .dblStartY = udtSolid.dblStartY
            .dblEndX = udtSolid.dblEndX
            .dblEndY = udtSolid.dblEndY
            AddLineData(LineSolidToDataSet, udtSen)
                            
            .dblStartX = udtSolid.dbl2X
            .dblStartY = udtSolid.dbl2Y
            AddLineData(LineSolidToDataSet, udtSen)
            
            .dblEndX = udtSolid.dbl3X
            .dblEndY = udtSolid.dbl3Y
            AddLineData(LineSolidToDataSet, udtSen)

            .dblStartX = udtSolid.dblStartX
            .dblStartY = udtSolid.dblStartY
            AddLineData(LineSolidToDataSet, udtSen)
        End With
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: SolidToDataSet
    '' Date: 2005/02/09
    '' Arg : udtSolid, Solid, input, 変換元ソリッド
    '' Ret : Dataset, output, 変換後データセット
    '' Text: Solidを変換されたDataSetを作成する
    ''--------------------------------------------------------------------------
    Public Function SolidToDataSet(ByRef udtSolid As Solid) As DataSet
        ' The pen-style threshold 101 also splits line solids from arc solids in ModifySolid, so
        ' the two functions agree on how a solid's fields are read.
        If udtSolid.udtAttribute.bytPenStyle < 101 Then
        ''線分ソリッド
            SolidToDataSet = LineSolidToDataSet(udtSolid)
        Else
            SolidToDataSet = CircleSolidToDataSet(udtSolid)
        End If
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetOutLineSolidPoints
    '' Date: 2005/02/10
    '' Arg : udtEllipse, Enko, input, 円構造体
    '' Ret : Pointn(), output, 外周点配列
    '' Text: 円の外周点を求める
    ''--------------------------------------------------------------------------
    Public Function GetOutLineSolidPoints(ByRef udtEllipse As JwwDataGlobal.Enko) As Point()
        ' Returns GetEllipsePoints' samples plus one appended point where the tangents at the
        ' first and last sample meet, which CircleSolidToDataSet uses as a corner. Each end's
        ' direction from the centre, minus the tilt, is turned into the matching circle angle
        ' using ChangeAngle with 1/flatness. PAI0R5 is added to turn it from radial to tangential,
        ' and the result is mapped back with the flatness and the tilt added again.
        Dim dblStartAngle As Double
        Dim dblStopAngle As Double
        Dim udtPoints() As Point
        Dim intStopIndex As Integer
        
        udtPoints = GetEllipsePoints(udtEllipse)
        intStopIndex = UBound(udtPoints)

        ''始点、終点側の接線に円中心から伸びる垂線の法線が楕円と交わる点を求める
        ''交点−中心の傾きが角度
        ''開始角度は楕円に接している
        dblStartAngle = GetAngle(udtEllipse.dblStartX, udtEllipse.dblStartY, udtPoints(0).dblX, udtPoints(0).dblY) - udtEllipse.dblKatamukiKaku
        ' Angles are measured from the centre to the actual first and last samples. For a negative
        ' sweep these are swapped relative to the stored start angle, as GetEllipsePoints reorders
        ' them.
        dblStopAngle = GetAngle(udtEllipse.dblStartX, udtEllipse.dblStartY, udtPoints(intStopIndex).dblX, udtPoints(intStopIndex).dblY) - udtEllipse.dblKatamukiKaku

        ''長方形を真円にして、x座標上に変換する。
        dblStartAngle = ChangeAngle(dblStartAngle, 1, 1 / udtEllipse.dblHenpeiritsu) + PAI0R5
        dblStopAngle = ChangeAngle(dblStopAngle, 1, 1 / udtEllipse.dblHenpeiritsu) + PAI0R5

        ''開始角、終了角を楕円に戻す
        dblStartAngle = ChangeAngle(dblStartAngle, 1, udtEllipse.dblHenpeiritsu) + udtEllipse.dblKatamukiKaku
        dblStopAngle = ChangeAngle(dblStopAngle, 1, udtEllipse.dblHenpeiritsu) + udtEllipse.dblKatamukiKaku
        
        ''開始点、終点の接線に円中心からおろした垂線の交点を求める
        ReDim Preserve udtPoints(intStopIndex + 1)

        ' GetCrossPoint works on infinite lines through each end point and one unit along its
        ' tangent direction. For parallel tangents it returns shtInfomation 0 without setting the
        ' coordinates, so the appended element keeps its default values.
        udtPoints(UBound(udtPoints)) = GetCrossPoint(udtPoints(0).dblX, udtPoints(0).dblY, _
                                              udtPoints(0).dblX + System.Math.Cos(dblStartAngle), udtPoints(0).dblY + System.Math.Sin(dblStartAngle), _
                                              udtPoints(intStopIndex).dblX, udtPoints(intStopIndex).dblY, _
                                              udtPoints(intStopIndex).dblX + System.Math.Cos(dblStopAngle), udtPoints(intStopIndex).dblY + System.Math.Sin(dblStopAngle))
        
        GetOutLineSolidPoints = udtPoints
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: MeasureToDataSet
    '' Date: 2005/02/09
    '' Arg : udtMeasure, Sunpou, input, 変換元寸法
    '' Ret : Dataset, output, 変換後データセット
    '' Text: 寸法を、DataSetに変換する
    ''--------------------------------------------------------------------------
    Public Function MeasureToDataSet(ByRef udtMeasure As Sunpou) As DataSet
        ' The dimension line and its text are always added. The two auxiliary lines and four dots
        ' are added only when shtSxfMode is non-zero, matching the extra members that
        ' ModifyMeasure transforms in the same mode.
        MeasureToDataSet.Initialize(0)
            
        ''座標をコピー
        AddLineData(MeasureToDataSet, udtMeasure.udtLineMember)
        AddTextData(MeasureToDataSet, udtMeasure.udtTextMember)
        
        If udtMeasure.shtSxfMode <> 0 Then
        ''SFX対応モード
            AddLineData(MeasureToDataSet, udtMeasure.udtSenHo1)
            AddLineData(MeasureToDataSet, udtMeasure.udtSenHo2)
            AddDotData(MeasureToDataSet, udtMeasure.udtTen1)
            AddDotData(MeasureToDataSet, udtMeasure.udtTen2)
            AddDotData(MeasureToDataSet, udtMeasure.udtTenHo1)
            AddDotData(MeasureToDataSet, udtMeasure.udtTenHo2)
        End If
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: BlockToDataSet
    '' Date: 2005/02/09
    '' Arg : udtJwwData, JwwData, input, JW_CADファイルデータ
    '' Arg : udtBlock, Block, input, ブロック構造体
    '' Ret : BlockToDataSet, DataSet, output, 展開後データセット
    '' Text: ブロックをデータセットに展開する
    ''--------------------------------------------------------------------------
    Public Function BlockToDataSet(ByRef udtJwwData As JwwDataGlobal.JwwData, ByRef udtBlock As Block) As DataSet
        ' Expands one block reference into plain entities in the coordinates of the data set that
        ' holds the reference. intListIndex maps the reference's definition number to a position
        ' in udtListData. That definition's data set is copied, nested references are expanded
        ' recursively and merged, and the block's scale is applied about (0,0). Then the block's
        ' layer is set, and finally rotation about (0,0) and the shift to the base point are
        ' applied.
        Dim intI As Integer
        Dim udtBlockDataSet As DataSet
        
        ' VB error 9 is subscript out of range, raised here when the definition number or list
        ' index points outside its array. Such a block becomes an empty data set after a message
        ' box, and any other error is raised again.
        On Error GoTo ErrorHandler
        
        ''データセットのコピー
        BlockToDataSet = JwwDataGlobal.CopyDataSet(udtJwwData.udtDrawData.udtListData(udtJwwData.udtDrawData.intListIndex(udtBlock.intDataListNumber)).udtDataSet)
        
        ''ブロックデータの解決
        For intI = 1 To UBound(BlockToDataSet.udtBlockData)
            ''（再帰）
            udtBlockDataSet = BlockToDataSet(udtJwwData, BlockToDataSet.udtBlockData(intI))

            ''ブロックのレイヤー指定
            If (BlockToDataSet.udtBlockData(intI).udtAttribute.bytPenStyle And 64) <> 64 Then
                ' Bit 64 of the nested reference's pen style keeps the child's own layers. When it
                ' is clear, the child's entities take the reference's group layer and layer.
                udtBlockDataSet = JwwDataModify.SetDataSetLayer(udtBlockDataSet, BlockToDataSet.udtBlockData(intI).udtAttribute.shtGLayer, BlockToDataSet.udtBlockData(intI).udtAttribute.shtLayer)
            End If
                    
            ''マージ
            BlockToDataSet = JwwDataGlobal.ComBineDataSet(BlockToDataSet, udtBlockDataSet)
        Next
    
        ' After merging, the nested references themselves are cleared with type code 7, the same
        ' call ModifyDataSet makes after resolving its blocks, so they are not drawn twice.
        BlockToDataSet = JwwDataGlobal.ClearTypeData(BlockToDataSet, 7)
            
        ''グローバル拡大率をかける
        BlockToDataSet = JwwDataModify.ModifyDataSet(BlockToDataSet, udtJwwData, 0, 0, , , udtBlock.dblScaleX, udtBlock.dblScaleY)

        ''ブロックのレイヤー指定
        If (udtBlock.udtAttribute.bytPenStyle And 64) <> 64 Then
            ' The outer block's layer is applied after the nested merges, so with bit 64 clear it
            ' also overrides layers already set on nested content.
            BlockToDataSet = JwwDataModify.SetDataSetLayer(BlockToDataSet, udtBlock.udtAttribute.shtGLayer, udtBlock.udtAttribute.shtLayer)
        End If
        
        ''ブロックの拡大率（変形）をかける
        BlockToDataSet = JwwDataModify.ModifyDataSet(BlockToDataSet, udtJwwData, 0, 0, udtBlock.dblBaseX, udtBlock.dblBaseY, 1, 1, udtBlock.dblRotation)
        Exit Function
ErrorHandler:
        If Err.Number = 9 Then
            MsgBox("ブロック定義情報を参照できません")
            BlockToDataSet.Initialize(0)
            Exit Function
        Else
            Error Err.Number
        End If
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ModifyDataSet
    '' Date: 2005/02/09
    '' Arg : udtDataSet, DataSet, input, 変換元DataSet
    '' Arg : udtJwwData, JwwData, input, JW_CADファイルデータ
    '' Ret : ModifyDataSet, DataSet, output, 変換後DataSet
    '' Text: データセットに拡大縮小などを与える
    ''--------------------------------------------------------------------------
    Public Function ModifyDataSet(ByRef udtDataSet As DataSet, ByRef udtJwwData As JwwDataGlobal.JwwData, ByRef dblOriginX As Double, ByRef dblOriginY As Double, Optional ByRef dblOffsetX As Double = 0, Optional ByRef dblOffsetY As Double = 0, Optional ByRef dblScaleX As Double = 1, Optional ByRef dblScaleY As Double = 1, Optional ByRef dblAngle As Double = 0.0#) As DataSet
        ' Applies one transform to a whole data set. Block references come first, so any block
        ' that has to be expanded is merged in before the per-type loops, and its new entities
        ' then receive this same transform along with the rest. Dimensions in shtSxfMode 0 have
        ' their text value recomputed from the transformed length; other modes keep their text.
        Dim intI As Integer
        Dim udtBlockDataSet As DataSet
        Dim blnChangeValue As Boolean
        
        ModifyDataSet = JwwDataGlobal.CopyDataSet(udtDataSet)
        
        ''ブロックデータの解決
        For intI = UBound(udtDataSet.udtBlockData) To 1 Step -1
            ''角度がついていない、または拡大率が１の時
            If ModifyDataSet.udtBlockData(intI).dblRotation = 0 Or (dblScaleX = 1 And dblScaleY = 1) Then
                ModifyDataSet.udtBlockData(intI) = JwwDataModify.ModifyBlock(ModifyDataSet.udtBlockData(intI), dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
            Else
                udtBlockDataSet = BlockToDataSet(udtJwwData, ModifyDataSet.udtBlockData(intI))
                ModifyDataSet = JwwDataGlobal.ComBineDataSet(ModifyDataSet, udtBlockDataSet)
                JwwDataGlobal.DeleteBlockData(ModifyDataSet, intI)
            End If
        Next

        ' Block references still present at this point are cleared with code 7, the same clearing
        ' call BlockToDataSet makes after merging.
        ModifyDataSet = JwwDataGlobal.ClearTypeData(ModifyDataSet, 7)
        
        ''各種データの解決
        ''線分
        For intI = 1 To UBound(ModifyDataSet.udtLineData)
            ModifyDataSet.udtLineData(intI) = JwwDataModify.ModifyLine(ModifyDataSet.udtLineData(intI), dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
        Next
        
        ''円、弧
        For intI = 1 To UBound(ModifyDataSet.udtCircleData)
            ModifyDataSet.udtCircleData(intI) = JwwDataModify.ModifyCircle(ModifyDataSet.udtCircleData(intI), dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
        Next
        
        ''点
        For intI = 1 To UBound(ModifyDataSet.udtDotData)
            ModifyDataSet.udtDotData(intI) = JwwDataModify.ModifyDot(ModifyDataSet.udtDotData(intI), dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
        Next
        
        ''文字
        For intI = 1 To UBound(ModifyDataSet.udtTextData)
            ModifyDataSet.udtTextData(intI) = JwwDataModify.ModifyText(ModifyDataSet.udtTextData(intI), dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
        Next
        
        ''ソリッド
        For intI = 1 To UBound(ModifyDataSet.udtSolidData)
            ModifyDataSet.udtSolidData(intI) = JwwDataModify.ModifySolid(ModifyDataSet.udtSolidData(intI), dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
        Next
        
        ''寸法
        For intI = 1 To UBound(ModifyDataSet.udtMeasureData)
            If ModifyDataSet.udtMeasureData(intI).shtSxfMode = 0 Then
                blnChangeValue = True
            Else
                blnChangeValue = False
            End If
            ' The header is passed so ModifyMeasure can multiply the new length by the drawing
            ' scale of the dimension's group layer.
            ModifyDataSet.udtMeasureData(intI) = JwwDataModify.ModifyMeasure(ModifyDataSet.udtMeasureData(intI), udtJwwData.udtHeader, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle, blnChangeValue)
        Next
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ModifyLine
    '' Date: 2005/02/09
    '' Arg : udtLine, Sen, input, 変換前線分
    '' Ret : udtResult, Sen, output, 変換後線分
    '' Text: 線分に拡大縮小などを与える
    ''--------------------------------------------------------------------------
    Public Function ModifyLine(ByRef udtLine As Sen, ByRef dblOriginX As Double, ByRef dblOriginY As Double, Optional ByRef dblOffsetX As Double = 0, Optional ByRef dblOffsetY As Double = 0, Optional ByRef dblScaleX As Double = 1, Optional ByRef dblScaleY As Double = 1, Optional ByRef dblAngle As Double = 0.0#) As JwwDataGlobal.Sen
        ' Both end points go through MovePoint with the same arguments; attribute and any other
        ' fields are taken unchanged from the input.
        Dim udtPoint As Point
        
        With udtLine
            ''New
            ModifyLine = udtLine
        
            ''Start
            udtPoint = JwwDataModify.MovePoint(.dblStartX, .dblStartY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
            ModifyLine.dblStartX = udtPoint.dblX
            ModifyLine.dblStartY = udtPoint.dblY
            
            ''End
            udtPoint = JwwDataModify.MovePoint(.dblEndX, .dblEndY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
            ModifyLine.dblEndX = udtPoint.dblX
            ModifyLine.dblEndY = udtPoint.dblY
        End With
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ModifyDot
    '' Date: 2005/02/09
    '' Arg : udtDot, Ten, input, 変換前点
    '' Ret : udtResult, Ten, output, 変換後点
    '' Text: 点に拡大縮小などを与える
    ''-------------------------------------------------------------------------
    Public Function ModifyDot(ByRef udtDot As Ten, ByRef dblOriginX As Double, ByRef dblOriginY As Double, Optional ByRef dblOffsetX As Double = 0, Optional ByRef dblOffsetY As Double = 0, Optional ByRef dblScaleX As Double = 1, Optional ByRef dblScaleY As Double = 1, Optional ByRef dblAngle As Double = 0) As Ten
        ' The position goes through MovePoint. Only dots with pen style 100 also carry a rotation
        ' angle, which gets dblAngle added.
        Dim udtPoint As Point
        
        With udtDot
            ''New
            ModifyDot = udtDot
                    
            ''Start
            udtPoint = JwwDataModify.MovePoint(.dblStartX, .dblStartY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
            ModifyDot.dblStartX = udtPoint.dblX
            ModifyDot.dblStartY = udtPoint.dblY
            
            ''丸
            If udtDot.udtAttribute.bytPenStyle = 100 Then
                ModifyDot.dblKaitenKaku = ModifyDot.dblKaitenKaku + dblAngle
                ' As in ModifyBlock, Fix keeps the wrapped angle's sign, so it stays strictly
                ' between −PAI2 and PAI2.
                ModifyDot.dblKaitenKaku = ModifyDot.dblKaitenKaku - Fix(ModifyDot.dblKaitenKaku / PAI2) * PAI2
            End If
        End With
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ModifyMeasure
    '' Date: 2005/02/09
    '' Arg : udtMeasure, Sunpou, input, 変換前寸法
    '' Ret : udtResult, Sunpou, ouput, 変換後寸法
    '' Text: 寸法を変換する
    ''--------------------------------------------------------------------------
    Public Function ModifyMeasure(ByRef udtMeasure As Sunpou, ByRef udtHeader As Header, ByRef dblOriginX As Double, ByRef dblOriginY As Double, Optional ByRef dblOffsetX As Double = 0, Optional ByRef dblOffsetY As Double = 0, Optional ByRef dblScaleX As Double = 1, Optional ByRef dblScaleY As Double = 1, Optional ByRef dblAngle As Double = 0.0#, Optional ByRef blnChangeValue As Boolean = True) As Sunpou
        ' The dimension line is transformed first, so a recomputed value reflects the new length.
        ' The text's length and alignment are adjusted in the text's untransformed coordinates,
        ' and only then is the text transformed. Example: a line (0,0)–(10,0) scaled by 2 measures
        ' 20; with drawing scale 1 the numeric part becomes 20, formatted by the flags in the
        ' text's pen width.
        Dim dblValue As Double
        Dim udtPoint As Point
        
        ModifyMeasure = udtMeasure
        
        With ModifyMeasure
            ''座標計算
            .udtLineMember = JwwDataModify.ModifyLine(.udtLineMember, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
            
            If blnChangeValue Then
                ''文字列を再設定
                dblValue = JwwDataModify.GetDistancePointPoint(.udtLineMember.dblStartX, .udtLineMember.dblStartY, .udtLineMember.dblEndX, .udtLineMember.dblEndY)
                dblValue = dblValue * udtHeader.dblScale(.udtAttribute.shtGLayer)

                ' shtPenWidth of the text is passed as ChangeMeasureText's format flags: grouping,
                ' decimals, rounding, unit and full-width.
                .udtTextMember.strString = JwwDataModify.ChangeMeasureText(.udtTextMember.strString, dblValue, .udtTextMember.udtAttribute.shtPenWidth)
                
                ''分割点を計算
                udtPoint = JwwDataModify.GetPointFromBase(.udtTextMember.dblStartX, .udtTextMember.dblStartY, .udtTextMember.dblEndX, .udtTextMember.dblEndY, GetTextLength(.udtTextMember))
                
                Select Case .udtTextMember.udtAttribute.bytPenStyle
                Case 1, 4, 7
                    ''左揃え：テキストの終点をシフト
                    .udtTextMember.dblEndX = udtPoint.dblX
                    .udtTextMember.dblEndY = udtPoint.dblY
                        
                ' Right alignment keeps the old end and moves the start back by how far the new
                ' end point overshoots it. Example: text from (0,0) to (5,0) with new length 3
                ' gives the point (3,0), and the start becomes 0 − (3 − 5) = 2, so the text spans
                ' (2,0)–(5,0).
                Case 3, 6, 9
                    ''右揃え：テキストの始点をシフト
                    .udtTextMember.dblStartX = .udtTextMember.dblStartX - (udtPoint.dblX - .udtTextMember.dblEndX)
                    .udtTextMember.dblStartY = .udtTextMember.dblStartY - (udtPoint.dblY - .udtTextMember.dblEndY)
                    
                ' Centred text splits the difference on both sides. Same example: start 0 − (−2)/2
                ' = 1 and end (3 + 5)/2 = 4, so the text spans (1,0)–(4,0) around the old midpoint
                ' 2.5.
                Case Else
                    ''中央・中心合わせ：テキストの開始点と終点を中央値
                    .udtTextMember.dblStartX = .udtTextMember.dblStartX - (udtPoint.dblX - .udtTextMember.dblEndX) / 2
                    .udtTextMember.dblStartY = .udtTextMember.dblStartY - (udtPoint.dblY - .udtTextMember.dblEndY) / 2
                    .udtTextMember.dblEndX = (udtPoint.dblX + .udtTextMember.dblEndX) / 2
                    .udtTextMember.dblEndY = (udtPoint.dblY + .udtTextMember.dblEndY) / 2
                End Select
            End If
            
            ''座標計算
            .udtTextMember = JwwDataModify.ModifyText(.udtTextMember, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
            
            ' The test reads the mode from the input dimension; the auxiliary lines and dots exist
            ' only in non-zero mode, as in MeasureToDataSet.
            If Not (udtMeasure.shtSxfMode = 0) Then
            ''SFX対応の場合
                .udtSenHo1 = JwwDataModify.ModifyLine(.udtSenHo1, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
                .udtSenHo2 = JwwDataModify.ModifyLine(.udtSenHo2, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
                .udtTen1 = JwwDataModify.ModifyDot(.udtTen1, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
                .udtTen2 = JwwDataModify.ModifyDot(.udtTen2, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
                .udtTenHo1 = JwwDataModify.ModifyDot(.udtTenHo1, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
                .udtTenHo2 = JwwDataModify.ModifyDot(.udtTenHo2, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
            End If
        End With
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetTextLength
    '' Date: 2005/02/09
    '' Arg : udtText, Moji, input, テキスト
    '' Ret : GetTextLength, Single, output, テキスト長さ
    '' Text: テキスト長さを求める
    ''--------------------------------------------------------------------------
    Public Function GetTextLength(ByRef udtText As Moji) As Single
        ' Estimates the drawn width of a text string. A character judged full-width by
        ' JudgeCharacterWidth adds SizeX + Kankaku, and any other character adds half of that.
        ' Codes starting with "^" skip their code characters and add a width that depends on the
        ' code. dblKagi remembers the spacing of the last counted character, so the trailing gap
        ' is removed at the end. Example: two half-width characters with SizeX 4 and Kankaku 1
        ' give 2.5 + 2.5 − 0.5 = 4.5.
        Dim sngValue As Single
        Dim dblKagi As Double
        Dim blnAtode As Boolean
        Dim strChar As String
        Dim intI As Integer
        
        ''文字列解析
        blnAtode = True
        
        For intI = 1 To Len(udtText.strString)
            Select Case Mid(udtText.strString, intI, 1)
                Case "^"
                ''指数処理
                    If Len(udtText.strString) = intI + 1 Then
                        Select Case Mid(udtText.strString, intI + 1, 1)
                            Case 1, 2, 3, 4, 5, 6, 7, 8, 9
                                Exit For
                        End Select
                    End If
                        
                    ' "^^" turns code handling back on and skips the second caret. Other codes are
                    ' interpreted only while blnAtode is true, so after "^*" a caret followed by
                    ' anything else adds nothing and the next character is counted normally.
                    If Mid(udtText.strString, intI + 1, 1) = "^" Then
                        blnAtode = True
                        intI = intI + 1
                    ElseIf blnAtode Then
                        Select Case Mid(udtText.strString, intI + 1, 1)
                            ' These single-character codes add no width; only the code character
                            ' is skipped.
                            Case "!", "/", "_", "-", "#", "%", "\", "&"
                                intI = intI + 1
                            Case "$"
                            '四捨五入
                                Select Case Mid(udtText.strString, intI + 2, 1)
                                    ' With Option Strict Off, the one-character string is compared
                                    ' numerically here. "^$" followed by a digit 1–9 is skipped
                                    ' entirely; otherwise one full-width character is counted.
                                    Case 1 To 9
                                        intI = intI + 2
                                    Case Else
                                        sngValue = sngValue + udtText.dblSizeX + udtText.dblKankaku
                                        dblKagi = udtText.dblKankaku
                                End Select
                                
                            Case "*"
                            ''自動倍角チェックボックスOFF
                                blnAtode = False
                                intI = intI + 1
                                
                            Case "^"
                            ''自動倍角チェックボックスＯＮ
                                blnAtode = True
                                intI = intI + 1
                                
                            ' The code letter and the following character are both skipped, and
                            ' half a character's width is counted for them.
                            Case "u", "d", "c"
                            ''倍角・小文字
                                intI = intI + 2
                                sngValue = sngValue + (udtText.dblSizeX + udtText.dblKankaku) / 2
                                dblKagi = udtText.dblKankaku / 2
                                
                            ' At the very start of the string these codes count one full character
                            ' and skip the code letter. Elsewhere they skip the code letter and
                            ' the next character and add nothing.
                            Case "b", "B", "n", "o"
                            ''黒地・マーカー
                                If intI = 1 Then
                                    sngValue = sngValue + (udtText.dblSizeX + udtText.dblKankaku)
                                    dblKagi = udtText.dblKankaku
                                    intI = intI + 1
                                Else
                                    intI = intI + 2
                                End If
                                
                            
                            Case "w"
                            ''全角
                                If intI = 1 Then
                                    sngValue = sngValue + (udtText.dblSizeX + udtText.dblKankaku)
                                    dblKagi = udtText.dblKankaku
                                Else
                                ''１文字目以外は直前が全角の場合と、漢字面積は同じでオフセット量が
                                ''半分なので、test_prolissの半角一致でチェックしている。
                                ''直前が半角で面積が等しい場合もあるがこちらはオフセット量が一致
                                ''するからOK。
                                ''直前が半角で、面積が半分なのに全角で入っている場合もオフセット量
                                ''が異なるのでOK。
                                    strChar = Mid(udtText.strString, intI + 2, 1)
                                    ' Past the first position, each following character that
                                    ' JudgeCharacterWidth reports as not full-width is skipped as
                                    ' well, up to two, before the final skip of the code letter.
                                    If Not (JudgeCharacterWidth(strChar)) Then ''1バイト文字の場合
                                        intI = intI + 1
                                        strChar = Mid(udtText.strString, intI + 2, 1)
                                        If Not (JudgeCharacterWidth(strChar)) Then
                                            intI = intI + 1
                                        End If
                                    End If
                                End If
                                intI = intI + 1
                                
                            ' Any other character after "^" counts half a character's width, and
                            ' the character itself is then measured again on the next pass,
                            ' because intI is not advanced.
                            Case Else
                                sngValue = sngValue + (udtText.dblSizeX + udtText.dblKankaku) / 2
                                dblKagi = udtText.dblKankaku / 2
                        End Select
                    End If

                Case Else
                ''通常の文字
                    strChar = Mid(udtText.strString, intI, 1)
                    If JudgeCharacterWidth(strChar) Then
                        sngValue = sngValue + udtText.dblSizeX + udtText.dblKankaku
                        dblKagi = udtText.dblKankaku
                    Else
                        sngValue = sngValue + (udtText.dblSizeX + udtText.dblKankaku) / 2
                        dblKagi = udtText.dblKankaku / 2
                    End If
            End Select
        Next
        
        ' Removes the spacing after the last counted character; an empty string gives 0 − 0 = 0.
        sngValue = sngValue - dblKagi
        GetTextLength = sngValue
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: MovePoint
    '' Date: 2005/02/07
    '' Arg : dblX, Double, input、頂点座標(数学座標系）
    '' Arg : dblY, Double、input、頂点座標(数学座標系）
    '' Arg : dblOriginX, Double、input、原点補正座標
    '' Arg : dblOriginY, Double、input、原点補正座標
    '' Arg : dblOffsetX, Double、input、オフセット座標
    '' Arg : dblOffsetY, Double、input、オフセット座標
    '' Arg : dblScaleX, Double、input、拡大率
    '' Arg : dblScaleY, Double、input、拡大率
    '' Arg : dblAngle, Double、input、回転角度
    '' Arg : shtInfomation, Short、input、点情報
    '' Ret : udtCrossPoint, Point、output、計算後点座標
    '' Text: 点を移動する
    '' JwwLibのmove_pntは、コード底本ではＹ座標が逆である
    ''--------------------------------------------------------------------------
    Public Function MovePoint(ByRef dblX As Double, ByRef dblY As Double, ByRef dblOriginX As Double, ByRef dblOriginY As Double, Optional ByRef dblOffsetX As Double = 0, Optional ByRef dblOffsetY As Double = 0, Optional ByRef dblScaleX As Double = 1, Optional ByRef dblScaleY As Double = 1, Optional ByRef dblAngle As Double = 0.0#, Optional ByRef shtInfomation As Short = False) As Point
        ' Computes origin + R(angle)·((p − origin) × scale) + offset × scale: scaling about the
        ' origin first, then rotating about it, then shifting by an offset that is itself scaled.
        ' Example: point (3,1), origin (1,1), scale (2,2), angle 0 and offset (5,0) give (4,0),
        ' then (4+1+10, 0+1+0) = (15,1). shtInfomation is copied to the result; its default False
        ' stores 0.
        Dim dblTempX As Double
        Dim dblTempY As Double

        dblTempX = (dblX - dblOriginX) * dblScaleX
        dblTempY = (dblY - dblOriginY) * dblScaleY
        
        ' An angle of 0 skips the trigonometry; the rotating branch would give the same result,
        ' since Cos(0) is 1 and Sin(0) is 0.
        If dblAngle = 0.0# Then
            ''回転しない場合
            MovePoint.dblX = dblTempX + dblOriginX + (dblOffsetX * dblScaleX)
            MovePoint.dblY = dblTempY + dblOriginY + (dblOffsetY * dblScaleY)
        Else
            ''回転する場合
            MovePoint.dblX = dblTempX * Math.Cos(dblAngle) - dblTempY * Math.Sin(dblAngle) + dblOriginX + (dblOffsetX * dblScaleX)
            MovePoint.dblY = dblTempX * Math.Sin(dblAngle) + dblTempY * Math.Cos(dblAngle) + dblOriginY + (dblOffsetY * dblScaleY)
        End If
        MovePoint.shtInfomation = shtInfomation
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetCrossPoint
    '' Date: 2005/02/07
    '' Arg : dblLineX1, Double, input、Line1開始点座標X
    '' Arg : dblLineY1, Double、input、Line1開始点座標Y
    '' Arg : dblLineX2, Double、input、Line1終端座標X
    '' Arg : dblLineY2, Double、input、Line1終端座標Y
    '' Arg : dblLineX3, Double、input、Line2開始座標X
    '' Arg : dblLineY3, Double、input、Line2開始座標Y
    '' Arg : dblLineX4, Double、input、Line2終端座標X
    '' Arg : dblLineY4, Double、input、Line2終端座標Y
    '' Ret : udtCrossPoint, Point、output、交点座標
    '' Text: 交点を求める
    ''--------------------------------------------------------------------------
    Public Function GetCrossPoint(ByRef dblLineX1 As Double, ByRef dblLineY1 As Double, ByRef dblLineX2 As Double, ByRef dblLineY2 As Double, ByRef dblLineX3 As Double, ByRef dblLineY3 As Double, ByRef dblLineX4 As Double, ByRef dblLineY4 As Double) As Point
        ' Intersects the infinite lines through (X1,Y1)-(X2,Y2) and (X3,Y3)-(X4,Y4). Each is
        ' written as a·x + b·y + c = 0 and solved by Cramer's rule. shtInfomation is 0 for
        ' parallel lines, where the coordinates are not set. Otherwise it starts at 1, gains 1 if
        ' the point is within the first segment's bounding box and 2 if within the second's, so 4
        ' means the point lies on both.
        Dim dblA As Double
        Dim dblB As Double
        Dim dblC As Double
        Dim dblD As Double
        Dim dblE As Double
        Dim dblF As Double
        Dim dblDenominator As Double
        
        ''分母を求める
        dblA = dblLineY1 - dblLineY2
        dblB = dblLineX2 - dblLineX1
        dblC = dblLineX1 * dblLineY2 - dblLineX2 * dblLineY1

        dblD = dblLineY3 - dblLineY4
        dblE = dblLineX4 - dblLineX3
        dblF = dblLineX3 * dblLineY4 - dblLineX4 * dblLineY3
        
        ' Example: (0,0)-(2,2) against (0,2)-(2,0) gives a = −2, b = 2, c = 0, d = 2, e = 2 and f
        ' = −4. The denominator is −4 − 4 = −8, the crossing is (1,1), and shtInfomation ends at
        ' 4.
        dblDenominator = dblA * dblE - dblD * dblB
        
        ' Near-parallel lines, within ZERO, also count as parallel, which keeps the division below
        ' away from tiny denominators.
        If Math.Abs(dblDenominator) < ZERO Then
            ''平行である場合
            GetCrossPoint.shtInfomation = 0
        Else
            ''平行でない場合
            GetCrossPoint.shtInfomation = 1
            
            GetCrossPoint.dblX = (dblB * dblF - dblE * dblC) / dblDenominator
            GetCrossPoint.dblY = (dblD * dblC - dblA * dblF) / dblDenominator
            
            If GetCrossPoint.shtInfomation = 1 Then
                ' Bounding-box checks with JudgePointInRect are enough to tell whether the point
                ' is on a segment, because the point is already known to lie on that segment's
                ' line.
                If JudgePointInRect(GetCrossPoint.dblX, GetCrossPoint.dblY, dblLineX1, dblLineY1, dblLineX2, dblLineY2) Then GetCrossPoint.shtInfomation = GetCrossPoint.shtInfomation + 1
                If JudgePointInRect(GetCrossPoint.dblX, GetCrossPoint.dblY, dblLineX3, dblLineY3, dblLineX4, dblLineY4) Then GetCrossPoint.shtInfomation = GetCrossPoint.shtInfomation + 2
            End If
        End If
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ModifySolid
    '' Date: 2005/02/07
    '' Arg : udtSolid, Solid、input、ソリッド構造体
    '' Ret : udtResult, Solid、output、計算後ソリッド構造体
    '' Text: ソリッドを整理する。
    ''--------------------------------------------------------------------------
    Public Function ModifySolid(ByRef udtSolid As Solid, ByRef dblOriginX As Double, ByRef dblOriginY As Double, Optional ByRef dblOffsetX As Double = 0, Optional ByRef dblOffsetY As Double = 0, Optional ByRef dblScaleX As Double = 1, Optional ByRef dblScaleY As Double = 1, Optional ByRef dblAngle As Double = 0.0#) As Solid
        ' Line solids, with pen style below 101, move all four corners through MovePoint. Arc
        ' solids are unpacked into an Enko with the same field mapping as CircleSolidToDataSet,
        ' transformed by ModifyCircle and packed back. dbl3Y is carried over from the input
        ' unchanged. The full-circle flag is not set on the temporary Enko, but ModifyCircle does
        ' not read it.
        Dim udtPoint As Point
        Dim udtEnko As Enko
        
        With udtSolid
            ModifySolid = udtSolid
            
            If udtSolid.udtAttribute.bytPenStyle < 101 Then
                udtPoint = JwwDataModify.MovePoint(.dblStartX, .dblStartY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
                ModifySolid.dblStartX = udtPoint.dblX
                ModifySolid.dblStartY = udtPoint.dblY
                
                udtPoint = JwwDataModify.MovePoint(.dblEndX, .dblEndY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
                ModifySolid.dblEndX = udtPoint.dblX
                ModifySolid.dblEndY = udtPoint.dblY
                
                udtPoint = JwwDataModify.MovePoint(.dbl2X, .dbl2Y, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
                ModifySolid.dbl2X = udtPoint.dblX
                ModifySolid.dbl2Y = udtPoint.dblY
                
                udtPoint = JwwDataModify.MovePoint(.dbl3X, .dbl3Y, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
                ModifySolid.dbl3X = udtPoint.dblX
                ModifySolid.dbl3Y = udtPoint.dblY
            Else
                With udtEnko
                    .dblStartX = udtSolid.dblStartX
                    .dblStartY = udtSolid.dblStartY
                    .dblHankei = udtSolid.dblEndX
                    .dblHenpeiritsu = udtSolid.dblEndY
                    .dblKatamukiKaku = udtSolid.dbl2X
                    .dblKaishiKaku = udtSolid.dbl2Y
                    .dblEnkoKaku = udtSolid.dbl3X
                    udtEnko = ModifyCircle(udtEnko, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
                    ModifySolid.dblStartX = udtEnko.dblStartX
                    ModifySolid.dblStartY = udtEnko.dblStartY
                    ModifySolid.dblEndX = udtEnko.dblHankei
                    ModifySolid.dblEndY = udtEnko.dblHenpeiritsu
                    ModifySolid.dbl2X = udtEnko.dblKatamukiKaku
                    ModifySolid.dbl2Y = udtEnko.dblKaishiKaku
                    ModifySolid.dbl3X = udtEnko.dblEnkoKaku
                End With
            End If
        End With
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ModifyText
    '' Date: 2005/02/07
    '' Arg : udtText, Moji、input、テキスト構造体
    '' Ret : udtResult, Moji、output、計算後テキスト構造体
    '' Text: テキストを整理する。
    ''--------------------------------------------------------------------------
    Public Function ModifyText(ByRef udtText As Moji, ByRef dblOriginX As Double, ByRef dblOriginY As Double, Optional ByRef dblOffsetX As Double = 0, Optional ByRef dblOffsetY As Double = 0, Optional ByRef dblScaleX As Double = 1, Optional ByRef dblScaleY As Double = 1, Optional ByRef dblAngle As Double = 0.0#) As Moji
        ' Moves a text's baseline through MovePoint together with a parallel line raised by the
        ' character height; flag 32 uses SizeX as that height. The scale signs then decide which
        ' of the two lines becomes the new baseline and which way it runs, so mirrored text keeps
        ' a readable baseline. Angle, spacing and character sizes are then recomputed from the
        ' transformed geometry. dblKakudo is multiplied by RAD_CHANGE before the trigonometry, and
        ' the new angle is divided by it.
        Dim udtFrom As Point, udtTo As Point, udtLeftTop As Point, udtRightBottom As Point
        Dim udtPoint As Point
        Dim udtPointTo As Point
        Dim udtEnd As Point
        Dim dblSin As Double, dblCos As Double
        Dim sngX As Single, sngY As Single
        Dim dblTanni As Double
        
        With udtText
            ModifyText = udtText
            
            ''角度を求める
            dblSin = System.Math.Sin(udtText.dblKakudo * RAD_CHANGE)
            dblCos = System.Math.Cos(udtText.dblKakudo * RAD_CHANGE)

            ''計算関係がわからない
            If (.udtAttribute.shtFlg And 32) <> 0 Then
            ''文字幅型
                sngX = udtText.dblSizeX * dblSin
                ' (−sngX, +sngY) is the height vector perpendicular to the baseline. Adding it to
                ' a baseline point gives the matching point on the raised line. These offsets are
                ' Single, so they carry single-precision rounding.
                sngY = udtText.dblSizeX * dblCos
            Else
            ''文字高型
                sngX = udtText.dblSizeY * dblSin
                sngY = udtText.dblSizeY * dblCos
            End If
            
            ''始点終点座標移動
            udtFrom = JwwDataModify.MovePoint(.dblStartX, .dblStartY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle, )
            udtTo = JwwDataModify.MovePoint(.dblEndX, .dblEndY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)

            udtPoint = JwwDataModify.MovePoint(.dblStartX - sngX, .dblStartY + sngY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
            udtPointTo = JwwDataModify.MovePoint(.dblEndX - sngX, .dblEndY + sngY, dblOriginX, dblOriginY, dblOffsetX, dblOffsetY, dblScaleX, dblScaleY, dblAngle)
    
            ''分割点を何に使うのか不明(累計線系との交点)
            ''ベースラインの垂線→交点→ベースラインから計算を１回
            ''pnSenからの直線とpntoとの交点、もう一回
            ''垂線を求め、さらに垂線により交点を求める
            udtLeftTop = JwwDataModify.GetPointOnPerpendicular(udtPoint.dblX, udtPoint.dblY, udtFrom.dblX, udtFrom.dblY, udtTo.dblX, udtTo.dblY)

            ''半分寄せているよう
            sngX = (udtLeftTop.dblX - udtFrom.dblX) / 2
            ' Half of that along-baseline difference is added to both baseline points and
            ' subtracted from both raised points, so the two lines are shifted toward each other
            ' along the baseline by equal amounts.
            sngY = (udtLeftTop.dblY - udtFrom.dblY) / 2
            udtFrom.dblX = udtFrom.dblX + sngX
            udtFrom.dblY = udtFrom.dblY + sngY
            udtTo.dblX = udtTo.dblX + sngX
            udtTo.dblY = udtTo.dblY + sngY

            udtPoint.dblX = udtPoint.dblX - sngX
            udtPoint.dblY = udtPoint.dblY - sngY
            udtPointTo.dblX = udtPointTo.dblX - sngX
            udtPointTo.dblY = udtPointTo.dblY - sngY
            
            ' A positive ScaleY keeps the baseline, and a negative ScaleY takes the raised line as
            ' the new baseline. A negative ScaleX swaps start and end. Example: scale (−1, 1)
            ' makes the transformed end point the new start.
            If dblScaleY > 0 Then
                If dblScaleX > 0 Then
                    udtRightBottom = udtFrom
                    udtEnd = udtTo
                Else
                    udtRightBottom = udtTo
                    udtEnd = udtFrom
                End If
            ElseIf dblScaleX > 0 Then
                udtRightBottom = udtPoint
                udtEnd = udtPointTo
            Else
                udtRightBottom = udtPointTo
                udtEnd = udtPoint
            End If
            
            ''始点終点
            ModifyText.dblStartX = udtRightBottom.dblX
            ModifyText.dblStartY = udtRightBottom.dblY
            ModifyText.dblEndX = udtEnd.dblX
            ModifyText.dblEndY = udtEnd.dblY
            ' The angle is taken from the chosen start and end, so a mirrored text gets the
            ' reversed direction.
            ModifyText.dblKakudo = JwwDataModify.GetAngle(ModifyText.dblStartX, ModifyText.dblStartY, ModifyText.dblEndX, ModifyText.dblEndY) / RAD_CHANGE
            
            ''単位ベクトルを移動して倍率を求める
            udtLeftTop = JwwDataModify.MovePoint(dblCos, dblSin, 0, 0, 0, 0, dblScaleX, dblScaleY, dblAngle)
            dblTanni = System.Math.Sqrt(System.Math.Pow(udtLeftTop.dblX, 2) + System.Math.Pow(udtLeftTop.dblY, 2))
            ModifyText.dblKankaku = ModifyText.dblKankaku * dblTanni
            ''文字幅型
            If (ModifyText.udtAttribute.shtFlg And 32) <> 0 Then
                ''文字の高さを求める
                ModifyText.dblSizeY = ModifyText.dblSizeY * dblTanni
                ' The size across the baseline is the distance between the adjusted raised start
                ' point and the adjusted baseline start; the size along the baseline is scaled by
                ' the stretch factor.
                ModifyText.dblSizeX = JwwDataModify.GetDistancePointPoint(udtPoint.dblX, udtPoint.dblY, udtFrom.dblX, udtFrom.dblY)

            Else
                ''文字の幅を求める
                ModifyText.dblSizeX = ModifyText.dblSizeX * dblTanni
                ModifyText.dblSizeY = JwwDataModify.GetDistancePointPoint(udtPoint.dblX, udtPoint.dblY, udtFrom.dblX, udtFrom.dblY)
            End If
        End With
    End Function

    ''--------------------------------------------------------------------------
    '' Name: GetDistancePointPoint
    '' Date: 2005/02/07
    '' Arg : dblX1, Double, input、座標１点目Ｘ座標
    '' Arg : dblY1, Double、input、座標１点目Ｙ座標
    '' Arg : dblX2, Double、input、座標２点目Ｘ座標
    '' Arg : dblY2, Double、input、座標２点目Ｙ座標
    '' Ret : GetDistancePointPoint, Double、output、距離
    '' Text: 座標１から２への距離を求める
    ''--------------------------------------------------------------------------
    Public Function GetDistancePointPoint(ByRef dblX1 As Double, ByRef dblY1 As Double, ByRef dblX2 As Double, ByRef dblY2 As Double) As Double
        ' Points that share an X or a Y skip the square root and return the exact difference;
        ' otherwise the Pythagorean distance is used. Example: (0,0) to (3,4) gives 5.
        If dblX1 = dblX2 Then
            GetDistancePointPoint = System.Math.Abs(dblY1 - dblY2)
        ElseIf dblY1 = dblY2 Then
            GetDistancePointPoint = System.Math.Abs(dblX1 - dblX2)
        Else
            GetDistancePointPoint = System.Math.Sqrt(System.Math.Pow(dblX1 - dblX2, 2) + System.Math.Pow(dblY1 - dblY2, 2))
        End If
    End Function

    ''--------------------------------------------------------------------------
    '' Name: GetPointOnPerpendicular
    '' Date: 2005/02/07
    '' Arg : dblPointX, Double, input、垂線発生点
    '' Arg : dblPointY, Double、input、垂線発生点
    '' Arg : dblLineX1, Double、input、Line1開始点座標X
    '' Arg : dblLineY1, Double、input、Line1開始点座標Y
    '' Arg : dblLineX2, Double、input、Line1終端座標X
    '' Arg : dblLineY2, Double、input、Line1終端座標Y
    '' Ret : udtResult, Point、output、垂線と線分の交点計算結果
    '' Text: 点座標から線分に対して垂線を引、その垂線と線分の
    ''       交点座標を求める
    ''--------------------------------------------------------------------------
    Public Function GetPointOnPerpendicular(ByRef dblPointX As Double, ByRef dblPointY As Double, ByRef dblLineX1 As Double, ByRef dblLineY1 As Double, ByRef dblLineX2 As Double, ByRef dblLineY2 As Double) As Point
        ' A second point on the perpendicular is made by adding the segment's direction turned a
        ' quarter turn counter-clockwise, (−dy, dx). Crossing that line with the segment's line
        ' gives the foot. Example: point (1,5) and segment (0,0)-(4,0) give (1,9), and the result
        ' is (1,0). The result's shtInfomation is GetCrossPoint's code.
        Dim dblX3 As Double, dblY3 As Double

        dblX3 = dblPointX - (dblLineY2 - dblLineY1)
        dblY3 = dblPointY + (dblLineX2 - dblLineX1)
        
        GetPointOnPerpendicular = JwwDataModify.GetCrossPoint(dblLineX1, dblLineY1, dblLineX2, dblLineY2, dblPointX, dblPointY, dblX3, dblY3)
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetPointFromBase
    '' Date: 2005/02/07
    '' Arg : dblBaseX, Double, input、基準座標
    '' Arg : dblBaseY, Double、input、基準座標
    '' Arg : dblX, Double、input、計算座標
    '' Arg : dblY, Double、input、計算座標
    '' Arg : dblDistance, Double、input、出力したい長さ
    '' Ret : udtResult, Point、output、求結果
    '' Text: 基準座標から一定距離にある点を出力する。
    ''       寸法に於いて使用。寸法を基準として文字列の配置を行
    ''       なうために使用する。
    ''--------------------------------------------------------------------------
    Public Function GetPointFromBase(ByRef dblBaseX As Double, ByRef dblBaseY As Double, ByRef dblX As Double, ByRef dblY As Double, ByRef dblDistance As Double) As Point
        ' Returns the point at dblDistance from the base along the direction toward (dblX,dblY);
        ' the distance may exceed that point or be negative. Example: base (0,0), target (3,4) and
        ' distance 10 give (6,8). shtInfomation is always set to 1, even when the base is
        ' returned.
        Dim dblDX As Double, dblDY As Double, dblDL As Double
        
        dblDX = dblX - dblBaseX
        dblDY = dblY - dblBaseY
        dblDL = JwwDataModify.GetDistancePointPoint(dblBaseX, dblBaseY, dblX, dblY)
        
        Select Case dblDL
            ' A zero-length direction has no orientation, so the base itself is returned instead
            ' of dividing by zero.
            Case 0.0#
                ''始点から終点への距離が０であればそのまま返す
                GetPointFromBase.dblX = dblBaseX
                GetPointFromBase.dblY = dblBaseY
            Case Else
                GetPointFromBase.dblX = dblBaseX + dblDX * dblDistance / dblDL
                GetPointFromBase.dblY = dblBaseY + dblDY * dblDistance / dblDL
        End Select
        GetPointFromBase.shtInfomation = 1
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: JudgePointInRect
    '' Date: 2005/02/07
    '' Arg : dblPointX, Double, input、判定点座標
    '' Arg : dblPointY, Double、input、判定点座標
    '' Arg : dblRectX1, Double、input、矩形座標
    '' Arg : dblRectY1, Double、input、矩形座標
    '' Arg : dblRectX2, Double、input、矩形座標
    '' Arg : dblRectY2, Double、input、矩形座標
    '' Ret : JudgePointInRect, Boolean、output、判定結果
    '' Text: 点が矩形に入っているかを判定する
    ''--------------------------------------------------------------------------
    Public Function JudgePointInRect(ByRef dblPointX As Double, ByRef dblPointY As Double, ByRef dblRectX1 As Double, ByRef dblRectY1 As Double, ByRef dblRectX2 As Double, ByRef dblRectY2 As Double) As Boolean
        ' Tests whether the point lies in the box spanned by two corners given in either order,
        ' with a tolerance of ZERO on each side. The third clause in each test matches a box edge
        ' of zero width. Example: corners (0,0) and (2,−2) accept (1,−1) through the
        ' reversed-order clause for Y.
        JudgePointInRect = False
        
        ''Ｘ座標判定
        If _
            (dblRectX1 - ZERO <= dblPointX And _
             dblPointX <= dblRectX2 + ZERO) _
                      Or _
            (dblRectX2 - ZERO <= dblPointX And _
             dblPointX <= dblRectX1 + ZERO) _
                      Or _
            (dblRectX1 = dblRectX2 And System.Math.Abs(dblRectX1 - dblPointX) < ZERO) _
        Then
        ''Ｙ座標判定
           If _
            (dblRectY1 - ZERO <= dblPointY And _
             dblPointY <= dblRectY2 + ZERO) _
                      Or _
            (dblRectY2 - ZERO <= dblPointY And _
             dblPointY <= dblRectY1 + ZERO) _
                      Or _
            (dblRectY1 = dblRectY2 And System.Math.Abs(dblRectY1 - dblPointY) < ZERO) _
            Then
                JudgePointInRect = True
            End If
        End If
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: JudgePointInSector
    '' Date: 2005/02/08
    '' Arg : dblPointX, Double, input、交点座標
    '' Arg : dblPointY, Double、input、交点座標
    '' Arg : dblCenterX, Double、input、中心座標
    '' Arg : dblCenterY, Double、input、中心座標
    '' Arg : dblStartAngle, Double、input、開始角
    '' Arg : dblStopAngle, Double、input、終了角
    '' Ret : JudgePointInSector, Boolean、output、判定結果
    '' Text: 交点が中心座標−開始角終了角に囲まれた扇型にはいっている
    ''       かを判定する。入っていればTrueを返す。
    '' 円中心と交点の角度を求める。
    ''--------------------------------------------------------------------------
    ''交点角度を求める
    ''後判定は２つに分かれる
    ''１では０と等しいの時は等しいのみ
    ''終了角が開始角より小さい
    ''１．０度より大きい開始角より大きい
    ''２．開始角から終了角の間であればOK、
    ''１．開始角から２πの間である
    ''２．開始角より小さく終了角より大きい
    ''円だったらtrueを戻す
    ''--------------------------------------------------------------------------
    Public Function JudgePointInSector(ByVal dblPointX As Double, ByVal dblPointY As Double, ByVal dblCenterX As Double, ByVal dblCenterY As Double, ByVal dblStartAngle As Double, ByVal dblStopAngle As Double) As Boolean
        ' Tests whether the direction from the centre to the point falls within the sector from
        ' start to stop, measured counter-clockwise, ignoring distance. A point exactly at the
        ' centre, for which GetAngle returns −1, counts as inside. Equal start and stop angles,
        ' after wrapping, count as a full circle.
        Dim dblAngle As Double
        
        ''交点のなす角を求める
        dblAngle = JwwDataModify.GetAngle(dblCenterX, dblCenterY, dblPointX, dblPointY)
        
        ''開始角が360度を超えていたら開始角から360度を減算
        ''6.28318530717958
        dblStartAngle = dblStartAngle - (Int(dblStartAngle / PAI2)) * PAI2
        
        ''終了角が360度を超えていたら終了角から360度を減算
        If dblStopAngle <> PAI2 Then dblStopAngle = dblStopAngle - (Int(dblStopAngle / PAI2)) * PAI2
                
        ' A stop of exactly PAI2 is left unwrapped above, so the recursive call for the upper part
        ' of a wrapped sector is not mistaken for an empty sector that ends at 0.
        If Math.Abs(dblStopAngle - dblStartAngle) < ZERO Then
        ''開始角と終了角が等しい場合
            JudgePointInSector = True
        
        ElseIf dblStopAngle < dblStartAngle Then
        ''終了角が開始角より小さい場合
            JudgePointInSector = _
                JwwDataModify.JudgePointInSector(dblPointX, dblPointY, dblCenterX, dblCenterY, dblStartAngle, PAI2) Or _
                JwwDataModify.JudgePointInSector(dblPointX, dblPointY, dblCenterX, dblCenterY, 0, dblStopAngle)
        
        Else
            Select Case dblAngle
                Case Is < 0
                    JudgePointInSector = True
                ' Both ends of the range are inclusive.
                Case dblStartAngle To dblStopAngle
                    JudgePointInSector = True
                Case Else
                    JudgePointInSector = False
            End Select
        End If
        
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetAngle
    '' Date: 2005/02/07
    '' Arg : dblX1, Double, input、基準座標
    '' Arg : dblY1, Double、input、基準座標
    '' Arg : dblX2, Double、input、求点座標
    '' Arg : dblY2, Double、input、求点座標
    '' Ret : GetAngle, Double、output、角度
    '' Text: 0度方向を基準とした基準点から求点への角度を求める。
    ''--------------------------------------------------------------------------
    Public Function GetAngle(ByRef dblX1 As Double, ByRef dblY1 As Double, ByRef dblX2 As Double, ByRef dblY2 As Double) As Double
        ' Returns the direction from point 1 to point 2 in [0, PAI2), counter-clockwise from the
        ' positive X axis, or −1 when the points coincide. Vertical directions return PAI0R5 or
        ' PAI1R5 without dividing by zero, and Atan results are shifted by PAI or PAI2 into the
        ' right quadrant. Example: (0,0) to (1,−1) gives Atan(−1) + PAI2, and (0,0) to (−1,−1)
        ' gives Atan(1) + PAI.
        Dim dblDX As Double
        Dim dblDY As Double
        
        dblDX = dblX2 - dblX1
        dblDY = dblY2 - dblY1
        
        If dblDX = 0 And dblDY = 0 Then
            GetAngle = -1
        Else
            Select Case dblDY
                Case Is >= 0
                ''０度以上
                    Select Case dblDX
                        Case Is > 0
                            GetAngle = Math.Atan(dblDY / dblDX)
                            
                        Case Is < 0
                            GetAngle = Math.Atan(dblDY / dblDX) + PAI
                        
                        Case Else
                            GetAngle = PAI0R5
                    End Select
                                
                Case Else
                ''０度未満
                    Select Case dblDX
                        Case Is > 0
                            GetAngle = Math.Atan(dblDY / dblDX) + PAI2
                            
                        Case Is < 0
                            GetAngle = Math.Atan(dblDY / dblDX) + PAI
                        
                        Case Else
                            GetAngle = PAI1R5
                    End Select
            End Select
        End If
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ChangeMeasureText
    '' Date: 2005/02/11
    '' Arg : strValue, String, input, 変換前文字列
    '' Arg : dblValue, Double, input, 変換後値
    '' Arg : shtFlag, Short, input, 寸法書式フラグ
    '' Text: 寸法のテキストを修正する
    ''--------------------------------------------------------------------------
    Public Function ChangeMeasureText(ByVal strValue As String, ByRef dblValue As Double, ByRef shtFlag As Short) As String
        ' Rebuilds a dimension text around a new value. Leading characters that are not digits
        ' (symbols, letters, a lone ".") are kept as a prefix. The run of digits and separators
        ' after them is replaced, and everything after that run is kept as a suffix. Example:
        ' "R120mm" with value 1234.5 and flag 8192 gives "R1234.5mm". dblValue is ByRef, so the
        ' /1000 and rounding shifts below are written back to the caller's variable.
        Dim strChar As String
        Dim intI As Integer
        Dim strZeroSupress As String
        Dim dblRound As Double
        Dim strFormatString As String
        Dim strHeadString As String
        Dim strTailString As String
        Dim strDelim As String
        
        strZeroSupress = ""

        ''デリミタ
        strDelim = ","
        If InStr(strValue, " ") Then strDelim = " "
        If InStr(strValue, "　") Then strDelim = "　"
        ' Later tests win, so a full-width comma beats a full-width space, which beats an ASCII
        ' space, which beats the default ",". The delimiter only matters when bit 64 requests
        ' grouping.
        If InStr(strValue, "，") Then strDelim = "，"

        ''先頭零補足記号
        For intI = 1 To Len(strValue)
            strChar = Mid(strValue, intI, 1)
            ' A character that Val reads as 0 but that is not "0" is treated as non-numeric and
            ' kept in the prefix. The first digit, including "0", ends the prefix.
            If Not (Val(StrConv(strChar, vbNarrow)) = 0 And Not (StrConv(strChar, vbNarrow) = "0")) Then Exit For
            strZeroSupress = strZeroSupress & strChar
        Next

        ''数値部の終わりを取得
        For intI = Len(strZeroSupress) + 1 To Len(strValue)
            strChar = StrConv(Mid(strValue, intI, 1), vbNarrow)
            ' If the loop runs to the end without exiting, intI is Len + 1 and the suffix is
            ' empty.
            If Val(strChar) = 0 And Not (strChar = "0") And Not (strChar = ".") And Not (strChar = ",") And Not (strChar = " ") Then Exit For
        Next
        
        strTailString = Mid(strValue, intI)
        
        If (shtFlag And 64) = 64 Then
            strFormatString = "###" & strDelim & "###" & strDelim & "###" & strDelim & "###" & strDelim & "##0"
        Else
            strFormatString = "##############0"
        End If
        
        ' Bits 4096, 8192 and 16384 select 1, 2 or 3 optional decimals. dblRound is half of the
        ' last shown digit, and it stays 0 when no decimals are requested.
        Select Case shtFlag And 28672
            Case 4096
                strFormatString = strFormatString & ".#"
                dblRound = 0.05
            Case 8192
                strFormatString = strFormatString & ".##"
                dblRound = 0.005
            Case 16384
                strFormatString = strFormatString & ".###"
                dblRound = 0.0005
            Case Else
                dblRound = 0
        End Select
        
        ' Bit 128 turns the last "#" into "0", forcing a trailing digit. Example: ".##" becomes
        ' ".#0", so 1234.5 prints as "1234.50".
        If (shtFlag And 128) Then strFormatString = Left(strFormatString, Len(strFormatString) - 1) & "0"
        
        If (shtFlag And 16) Then dblValue = dblValue / 1000
        
        ' Shifting by half a unit before Format rounds gives round-down (256) or round-up (512).
        ' Example with two decimals: 1.237 becomes 1.232, printed "1.23", or 1.242, printed
        ' "1.24".
        Select Case shtFlag And 768
            Case 256
                dblValue = dblValue - dblRound
                
            Case 512
                dblValue = dblValue + dblRound
                
        End Select
        
        strHeadString = Format(dblValue, strFormatString)
        
        ' A format ending in optional decimals prints a trailing "." for a whole number, e.g.
        ' "1200.", which is removed here.
        If Right(strHeadString, 1) = "." Then strHeadString = Left(strHeadString, Len(strHeadString) - 1)
        If (shtFlag And 8) Then strHeadString = StrConv(strHeadString, vbWide)
        
        ChangeMeasureText = strZeroSupress & strHeadString & strTailString
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: PointToPointF
    '' Date: 2005/02/13
    '' Arg : udtPoint, Point, input, 変換前点座標
    '' Ret : PointToPointF, PointF, ouput, 変換後点座標（書式変更）
    '' Text: 点座標の書式を変換する。Canvas上では倍率１：１に於いて座標
    ''       はX軸−Y軸の座標を使用している。
    ''--------------------------------------------------------------------------
    Public Function PointToPointF(ByRef udtPoint As JwwDataGlobal.Point) As System.Drawing.PointF
        ' Y is negated because the canvas coordinates mentioned above grow downward, while drawing
        ' coordinates grow upward. X and Y are narrowed from Double to Single.
        PointToPointF.X = udtPoint.dblX
        PointToPointF.Y = -udtPoint.dblY
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: PointToPointF
    '' Date: 2005/02/13
    '' Arg : udtPoint, Point(), input, 変換前点座標配列
    '' Ret : PointToPointF, PointF(), ouput, 変換後点座標配列（書式変更）
    '' Text: 点座標の書式を変換する。Canvas上では倍率１：１に於いて座標
    ''       はX軸−Y軸の座標を使用している。
    ''--------------------------------------------------------------------------
    Public Function PointToPointF(ByRef udtPoint() As JwwDataGlobal.Point) As System.Drawing.PointF()
        Dim intI As Integer
        ' The result has the same length and order as the input; an empty input gives an empty
        ' array.
        Dim udtResult(udtPoint.Length - 1) As PointF
        
        For intI = 0 To udtPoint.Length - 1
            udtResult(intI) = JwwDataModify.PointToPointF(udtPoint(intI))
        Next
        
        PointToPointF = udtResult
    End Function

    ''--------------------------------------------------------------------------
    '' Name: GetMemoText
    '' Date: 2005/02/15
    '' Arg : strData, String, input, メモデータ
    '' Arg : strDatePattern, String, input, パターン
    '' Ret : GetMemoText, String、output、変換後文字列
    '' Text: メモデータからテキスト文字列に変換する
    ''--------------------------------------------------------------------------
    Private Function GetMemoText(ByRef strData As String, ByRef strDatePattern As String) As String
        ' Only the first CR splits the memo: the text before it is the front part, and everything
        ' after it, including any further CRs, is the rear part. strData is ByRef, so the LF
        ' removal is also written back to the argument passed. A pattern with an empty matching
        ' part returns the pattern itself, so the placeholder stays visible.
        Dim strFront As String
        Dim strRear As String

        ''変換後文字列を初期化
        GetMemoText = ""
        
        ''改行、ＣＲ+ＬＦのうち、ＬＦのみを削除
        strData = strData.Replace(vbLf, "")
        
        ''CRで文字列を分ける
        If InStr(strData, vbCr) = 0 Then
            strFront = strData
            strRear = ""
        Else
            strFront = Left(strData, InStr(strData, vbCr) - 1)
            ' The length of the rear part is the total length minus the front part and the one CR.
            strRear = Right(strData, Len(strData) - Len(strFront) - 1)
        End If

        ''種類別処理
        Select Case strDatePattern
        
            Case "%mm"
            ''前半、半角スペース２つ＋後半
                If strFront = "" And strRear = "" Then
                ''文字列長さが０である
                    GetMemoText = "%mm"
                Else
                ''文字列がある
                    GetMemoText = strFront & "  " & strRear
                End If
                
            Case "%m1"
            ''前半
                If strFront = "" Then strFront = "%m1"
                GetMemoText = strFront
                
            Case "%m2"
            ''後半
                If strRear = "" Then strRear = "%m2"
                GetMemoText = strRear
                
        End Select
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetEditTimeText
    '' Date: 2005/02/15
    '' Arg : lngEditTime, Long, input, 編集時間
    '' Ret : GetEditTimeText, String, output, 編集時間文字列
    '' Text: 編集時間をテキスト文字列に変換する
    ''--------------------------------------------------------------------------
    Private Function GetEditTimeText(ByRef lngEditTime As Integer) As String
        ' Converts a count of seconds into hours and minutes joined by " : ". Example: 3725 gives
        ' Fix(1.03) = 1 hours and Fix(62.08) Mod 60 = 2 minutes, so "1 : 2". Seconds are dropped.
        GetEditTimeText = Format(Fix(lngEditTime / 3600), "") & " : " & Format(Fix(lngEditTime / 60) Mod 60, "")
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetFileNameText
    '' Date: 2005/02/15
    '' Arg : strFullPathFileName, String, input, ファイルネームパス付
    '' Arg : strDatePattern, String, input, 変換パターン
    '' Ret : GetFileNameText, String, output, ファイル名
    '' Text: 各種パターンを変換する
    ''--------------------------------------------------------------------------
    Private Function GetFileNameText(ByRef strFullPathFileName As String, ByRef strDatePattern As String) As String
        ' strFileName is the part after the last backslash, and strFileTitle is that name without
        ' its last extension. "%F", "&F" and "$F" return the full path, "&f" and "$f" the title,
        ' and "%f" the name with its extension.
        Dim strFileName As String
        Dim strFileTitle As String
        
        
        ''変換後文字列を初期化
        GetFileNameText = ""
        
        ''ファイル名
        strFileName = Mid(strFullPathFileName, InStrRev(strFullPathFileName, "\")).Replace("\", "")
        
        ''ファイル名タイトル
        strFileTitle = Left(strFileName, InStrRev(strFileName, ".") - 1)
        
        ''種類別処理
        Select Case strDatePattern
            Case "&F", "%F", "$F"
            ''フルパス
                GetFileNameText = strFullPathFileName
                
            Case "&f", "$f"
            ''ファイル名のみ
                GetFileNameText = strFileTitle
                
            Case "%f"
            ''ファイル名＋拡張子
                GetFileNameText = strFileName
                
            ' The character after "%f" is read as a hexadecimal digit, giving a length of 1 to 15
            ' bytes. Example: "%fa" becomes Val("&Ha") = 10, so LeftB returns the first 10
            ' Shift_JIS bytes of the title.
            Case "%f1", "%f2", "%f3", "%f4", "%f5", "%f6", "%f7", "%f8", "%f9", "%fa", "%fb", "%fc", "%fd", "%fe", "%ff"
            ''1〜Fバイトまで
                GetFileNameText = JwwDataModify.LeftB(strFileTitle, Val(strDatePattern.Replace("%f", "&H")))
                
        End Select
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetDateText
    '' Date: 2005/02/15
    '' Arg : dtmDate, Date, input, 対象日時
    '' Arg : strDatePattern, String, input, 変換パターン
    '' Ret : GetDateText, String, output, 日付文字列
    '' Text: 日付文字列を求める
    '' 最初に取りうる値でインスタンスを作るのではなく
    '' strDatePattern別に条件判定で変換する記述構造
    ''--------------------------------------------------------------------------
    Public Function GetDateText(ByRef dtmDate As Date, ByRef strDatePattern As String) As String
        ' Patterns fall into two groups. Fixed ones ("=F", "_f", "&J" and so on) produce a whole
        ' date. Field patterns use the text after the first character to pick one field, and the
        ' first character then decides how a one-character result is padded. Unknown patterns
        ' return an empty string.
        Dim cultureJapanese As New Globalization.CultureInfo("ja-JP")
        Dim cultureUsa As Globalization.CultureInfo
        Dim strResult As String
        Dim strTemp As String
        
        ''初期化
        cultureJapanese.DateTimeFormat.Calendar = New Globalization.JapaneseCalendar()
        cultureUsa = New Globalization.CultureInfo("en-US")
        cultureUsa.DateTimeFormat.Calendar = New Globalization.GregorianCalendar()
        
        strResult = ""
        
        Select Case strDatePattern
            Case "=F"
                strResult = dtmDate.ToString
            Case "=f"
                strResult = dtmDate.ToString("yyyy/MM/dd")
            Case "_F"
                ' Replacing "/0" with "/ " turns leading zeros of month and day into spaces, but
                ' only where the default string separates them with slashes.
                strResult = dtmDate.ToString.Replace("/0", "/ ")
            Case "_f"
                strResult = dtmDate.ToString("yyyy/MM/dd").Replace("/0", "/ ")
            Case "&J", "$J", "%J"
                ' "gg" and "y" give the era name and year of era because cultureJapanese was
                ' switched to the Japanese calendar above.
                strResult = dtmDate.ToString("ggy年 M月 d日", cultureJapanese)
            Case "&j", "$j", "%j"
                strResult = dtmDate.ToString("yyyy/MM/dd").Replace("/0", "/ ")
        End Select
        
        ' The empty Then branch leaves fixed-pattern results as they are; only field patterns
        ' reach the padding below.
        If strResult <> "" Then
        Else
            Select Case Mid(strDatePattern, 2)
                Case "y"
                    ' The leading space keeps a one-letter format from being read as a .NET
                    ' standard format string: "d" alone means the short date, whereas " d" is the
                    ' day number and the space is then trimmed.
                    strResult = dtmDate.ToString(" y").TrimStart
                Case "Y"
                    strResult = dtmDate.ToString(" y", cultureJapanese).TrimStart
                Case "m"
                    strResult = dtmDate.ToString(" M").TrimStart
                Case "ma"
                    strResult = dtmDate.ToString("MMM", cultureUsa).ToUpper
                Case "d"
                    strResult = dtmDate.ToString(" d").TrimStart
                Case "w"
                    strResult = dtmDate.ToString("ddd", cultureJapanese)
                Case "wa"
                    strResult = dtmDate.ToString("ddd", cultureUsa).ToUpper
                Case "h"
                    strResult = dtmDate.ToString(" h", cultureJapanese).TrimStart
                Case "H"
                    strResult = dtmDate.ToString(" H", cultureJapanese).TrimStart
                Case "M"
                    strResult = dtmDate.ToString(" m").TrimStart
                Case "S"
                    strResult = dtmDate.ToString(" s").TrimStart
                Case "n"
                    strResult = dtmDate.ToString("tt", cultureUsa)
                Case "N"
                    strResult = Right(dtmDate.ToString("tt", cultureJapanese), 1)
            End Select
        
            strTemp = Format(strResult)
            ' A one-character result that JudgeCharacterWidth does not report as full-width is
            ' padded to two characters. "_" and "&" add a leading space, "=" and "%" a leading
            ' zero, and "$" a trailing space. Example: "%m" in March gives "03", and "$d" on the
            ' 5th gives "5 ".
            If Len(strTemp) = 1 And Not JudgeCharacterWidth(strTemp) Then
                Select Case Left(strDatePattern, 1)
                Case "_", "&"
                    strResult = " " & strTemp
                Case "=", "%"
                    strResult = "0" & strTemp
                Case "$"
                    strResult = strTemp & " "
                End Select
            End If
        End If
        
        GetDateText = strResult
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetScaleText
    '' Date: 2005/02/15
    '' Arg : udtText, Meji, input, テキスト構造体
    '' Arg : udtHeader, Header, Input, ヘッダー部
    '' Arg : strDatePattern, String, input, 変換パターン
    '' Ret : GetScaleText, String, output, 尺度文字列
    '' Text: 尺度を書式変換する
    ''--------------------------------------------------------------------------
    Private Function GetScaleText(ByRef udtText As Moji, ByRef udtHeader As Header, ByVal strDatePattern As String) As String
        ' Upper-case "S" in the pattern's middle character gives a fraction with "/", and "%ss"
        ' and "%sp" give only the number. The "P" variants divide the layer's scale by the print
        ' magnification.
        Dim dblScale As Double
        Dim strResult As String
        Dim strTemp As String
        
        ''初期化
        strResult = ""
        
        Select Case strDatePattern
            Case "%SS", "%Ss", "%ss"
                dblScale = udtHeader.dblScale(udtText.udtAttribute.shtGLayer)
            Case "%SP", "%Sp", "%sp"
                dblScale = udtHeader.dblScale(udtText.udtAttribute.shtGLayer) / udtHeader.dblPrtBairitsu
        End Select
        
        If dblScale >= 1 Then
        ''１以上
            strTemp = Format(dblScale, "0.##")
            strTemp = strTemp.Replace(".00", "")
            If Right(strTemp, 1) = "." Then strTemp = Left(strTemp, Len(strTemp) - 1)
            
            Select Case strDatePattern
                Case "%SS", "%Ss", "%SP", "%Sp"
                    strResult = "1/" & strTemp
                    
                Case "%ss", "%sp"
                    strResult = strTemp
            End Select
        Else
            ' Scales below 1 are shown as an enlargement. Example: 0.5 gives 1/0.5 = 2, so "%SS"
            ' gives "2/1".
            strTemp = Format(1 / dblScale, "0.##")
            strTemp = strTemp.Replace(".00", "")
            If Right(strTemp, 1) = "." Then strTemp = Left(strTemp, Len(strTemp) - 1)
            
            Select Case strDatePattern
                Case "%SS", "%Ss", "%SP", "%Sp"
                    strResult = strTemp & "/1"
                    
                Case "%ss", "%sp"
                    strResult = strTemp
            End Select
        End If
        
        GetScaleText = strResult
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ConvertReplaceText
    '' Date: 2005/02/15
    '' Arg : udtJwwData, JwwData, input, JW-CADファイル全体
    '' Ret : ConvertReplaceText, DrawData, output, 文字列変換後図面データ
    '' Text: 各種レイヤー変換を行う関数の準備を行う
    ''--------------------------------------------------------------------------
    Public Function ConvertReplaceText(ByRef udtJwwData As JwwDataGlobal.JwwData) As DrawData
        ' Returns a DrawData whose main data set and every block definition's data set have their
        ' placeholder texts replaced. Each converted data set is a fresh CopyDataSet, and the
        ' definition list is cloned before its elements are changed, so udtJwwData's own drawing
        ' data stays as it was.
        Dim intI As Integer
        Dim udtDrawData As DrawData
            
        udtDrawData.Initialize()
        
        udtDrawData = udtJwwData.udtDrawData
        
        udtDrawData.udtDataSet = JwwDataGlobal.CopyDataSet(udtJwwData.udtDrawData.udtDataSet)
        udtDrawData.udtDataSet = JwwDataModify.ConvertDataSetReplaceText(udtJwwData, udtDrawData.udtDataSet)
        
        ' Clone gives a new array of the list entries, so assigning each entry's udtDataSet below
        ' changes this array and not the list inside udtJwwData.
        udtDrawData.udtListData = udtJwwData.udtDrawData.udtListData.Clone()
        For intI = 1 To UBound(udtDrawData.udtListData)
            udtDrawData.udtListData(intI).udtDataSet = JwwDataModify.ConvertDataSetReplaceText(udtJwwData, JwwDataGlobal.CopyDataSet(udtDrawData.udtListData(intI).udtDataSet))
        Next
        
        ConvertReplaceText = udtDrawData
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: ConvertDataSetReplaceText
    '' Date: 2005/02/15
    '' Arg : udtDataSet, DataSet, input, 変換前データセット
    '' Arg : udtJwwData, JwwData, input, JW-CADファイル全体
    '' Ret : ConvertDataSetReplaceText, DataSet, output, 変換後データセット
    '' Text: 文字列内指定寸法ファイルのを置換する
    ''--------------------------------------------------------------------------
    Public Function ConvertDataSetReplaceText(ByVal udtJwwData As JwwDataGlobal.JwwData, ByVal udtDataSet As DataSet) As DataSet
        ' Only text entries whose whole string is a placeholder shorter than four characters are
        ' replaced; placeholders embedded in longer text are left alone. Unmatched short strings
        ' stay as they are.
        Dim lngIndex As Long
        Dim strText As String
        
        ConvertDataSetReplaceText = udtDataSet
            
        For lngIndex = 1 To UBound(udtDataSet.udtTextData)
            strText = ConvertDataSetReplaceText.udtTextData(lngIndex).strString
            If Len(strText) < 4 Then
                Select Case strText
                    Case "&F", "%F", "$F", "&f", "%f", "$f", "%f1", "%f2", "%f3", "%f4", "%f5", "%f6", "%f7", "%f8", "%f9", "%fa", "%fb", "%fc", "%fd", "%fe", "%ff"
                        ' The file-name codes take the file name stored with the drawing data.
                        ConvertDataSetReplaceText.udtTextData(lngIndex).strString = GetFileNameText(udtJwwData.strFileName, strText)
                        
                    Case "=F", "=f", "_F", "_f", "_y", "_Y", "_m", "_ma", "_d", "_w", "_wa", "_h", "_H", "_M", "_S", "_n", "_N", "=y", "=Y", "=m", "=ma", "=d", "=w", "=wa", "=h", "=H", "=M", "=S", "=n", "=N"
                    ''作成日時
                        If Dir(udtJwwData.strFileName, vbNormal) <> "" Then ConvertDataSetReplaceText.udtTextData(lngIndex).strString = GetDateText(FileDateTime(udtJwwData.strFileName), strText)
                                            
                    Case "%mm", "%m1", "%m2"
                    ''メモ
                        ''(入力されている）CR以前に文字列があればそれを取得
                        ConvertDataSetReplaceText.udtTextData(lngIndex).strString = GetMemoText(udtJwwData.udtHeader.strMemo, strText)

                    Case "%SS", "%Ss", "%ss", "%SP", "%Sp", "%sp"
                    ''尺度
                        ConvertDataSetReplaceText.udtTextData(lngIndex).strString = GetScaleText(ConvertDataSetReplaceText.udtTextData(lngIndex), udtJwwData.udtHeader, strText)
            
                    Case "%SS", "%Ss", "%ss"
                        ConvertDataSetReplaceText.udtTextData(lngIndex).strString = GetScaleText(ConvertDataSetReplaceText.udtTextData(lngIndex), udtJwwData.udtHeader, strText)
            
                    Case "&y", "&Y", "&m", "&ma", "&d", "&w", "&wa", "&h", "&H", "&M", "&S", "&n", "&N", _
                         "%y", "%Y", "%m", "%ma", "%d", "%w", "%wa", "%h", "%H", "%M", "%S", "%n", "%N", _
                         "$y", "$Y", "$m", "$ma", "$d", "$w", "$wa", "$h", "$H", "$M", "$S", "$n", "$N", _
                         "&J", "$J", "%J", _
                         "&j", "$j", "%j"
                    ''日付
                        ConvertDataSetReplaceText.udtTextData(lngIndex).strString = GetDateText(Now, strText)
                        
                    Case "&T"
                    ''編集時間
                        ConvertDataSetReplaceText.udtTextData(lngIndex).strString = GetEditTimeText(udtJwwData.udtHeader.intDrawTime)
                        
                End Select
            End If
        Next
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: LeftB
    '' Date: 2005/02/16
    '' Arg : strText, String, input, 変換前文字列
    '' Arg : intByteLength, Integer, input, 取得バイト長
    '' Ret : LeftB, String, output, テキスト
    '' Text: 文字列の左からＢ単位で文字列を取得する
    ''--------------------------------------------------------------------------
    Public Function LeftB(ByVal strText As String, ByVal intByteLength As Integer) As String
        ' Pads the text with spaces to intByteLength characters before encoding. Every character
        ' needs at least one byte, so the Shift_JIS encoding then has at least intByteLength
        ' bytes, and the first intByteLength are decoded back to a string. Example: "AB" with
        ' length 4 gives "AB  ".
        Dim sjisEnc As System.Text.Encoding 
        
        'Shift JIS用のEncodingオブジェクトを取得する
        sjisEnc = System.Text.Encoding.GetEncoding("Shift_JIS") 
        
        'バイト配列に変換する
        'バイト配列をstringに変換する
        LeftB = sjisEnc.GetString(sjisEnc.GetBytes(strText.PadRight(intByteLength)), 0, intByteLength)
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: GetEllipseDataFromSolid
    '' Date: 2005/02/21
    '' Arg : udtSolid, Solid, input, 構造体
    '' Ret : GetEllipseDataFromSolid, Enko, output, 円構造体
    '' Text: 円構造体に変換
    ''--------------------------------------------------------------------------
    Public Function GetEllipseDataFromSolid(ByRef udtSolid As Solid) As JwwDataGlobal.Enko
        ' Uses the same field mapping from solid to arc as CircleSolidToDataSet. Here, however,
        ' the full-circle flag comes from dbl3Y being exactly 100 rather than from the sweep
        ' angle.
        With GetEllipseDataFromSolid
            .udtAttribute = udtSolid.udtAttribute
            .dblStartX = udtSolid.dblStartX
            .dblStartY = udtSolid.dblStartY
            .dblHankei = udtSolid.dblEndX
            .dblHenpeiritsu = udtSolid.dblEndY
            .dblKatamukiKaku = udtSolid.dbl2X
            .dblKaishiKaku = udtSolid.dbl2Y
            .dblEnkoKaku = udtSolid.dbl3X
            ''全円属性の場合
            If udtSolid.dbl3Y = 100 Then .intZenEnFlg = 1
        End With
    End Function
    
    ''--------------------------------------------------------------------------
    '' Name: JudgePointInCircle
    '' Date: 2005/02/21
    '' Arg : dblPointX, Double, input, 交点座標
    '' Arg : dblPointY, Double, input, 交点座標
    '' Arg : dblCenterX, Double, input, 中心座標
    '' Arg : dblCenterY, Double, input, 中心座標
    '' Arg : dblRadius, Double, input, 半径
    '' Ret : JudgePointInCircle, Boolean, output, 真偽値
    '' Text: 点が円内にあればTrueを返す。
    ''--------------------------------------------------------------------------
    Public Function JudgePointInCircle(ByVal dblPointX As Double, ByVal dblPointY As Double, ByVal dblCenterX As Double, ByVal dblCenterY As Double, ByVal dblRadius As Double) As Boolean
        ' Compares the distance from the centre with the radius, inclusive and without the ZERO
        ' tolerance. Only a true circle is tested: there is no flatness or tilt.
        Dim dblDistance As Double
        
        ''交点中心の長さを求める
        dblDistance = JwwDataModify.GetDistancePointPoint(dblPointX, dblPointY, dblCenterX, dblCenterY)
        
        ''交点中心の長さが半径以下であればTrueを返す。
        Select Case dblDistance
            Case Is <= dblRadius
                JudgePointInCircle = True
            Case Else
                JudgePointInCircle = False
        End Select
    End Function

End Module
