' Builds the text commands that place text, points, marks and simple shapes, and works out where
' circles, arcs and lines cross. Each *Job method reads its sizes, angles and options from the
' form's controls and computes points around the position it is given. It then appends one or more
' lines to the shared builder strWbuff, so the order of calls sets the order of lines in the
' output. BoxJob, TriangleJob, BatsuJob and LineJob turn their corners about the centre through
' MojiRotation, and TextJob measures its text through Moji_Wide. The two crossing methods filter
' candidates through JudgePointOnEllipse. Each point they keep is added at the same index in
' dblCrossX and dblCrossY, and lngCrossCount is raised by one.
Imports System.Text
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    '-------------------------------
    '   作成属性
    '-------------------------------


    Friend WithEvents ComboBox15 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' TextBox1 to TextBox4 hold the sizes of the line, cross, triangle and square marks, read by
    ''' LineJob, BatsuJob, TriangleJob and BoxJob. TextBox10 to TextBox13 hold their rotation angles
    ''' in degrees, in the same order.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Outer radius for CircleJob; TextBox14 holds how many concentric circles share it.
    ''' </summary>
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Width of the mark written by PointMarkJob; its height comes from TextBox15.
    ''' </summary>
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Fixed text that TextJob writes, ahead of any counter.
    ''' </summary>
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' When checked, TextJob reads the text angle in degrees from TextBox17; unchecked means 0.
    ''' </summary>
    Friend WithEvents CheckBox44 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Each picture box's background colour is the fill colour for one shape, used only while its
    ''' check box is checked: PictureBox3 with CheckBox48 for the triangle, PictureBox4 with
    ''' CheckBox49 for the square, PictureBox5 with CheckBox50 for the circle.
    ''' </summary>
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox48 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox49 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox50 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' CheckBox53 turns on the counter in TextJob. TextBox19 holds the counter's start text and
    ''' TextBox7 its step, which the Validating handler refuses when it reads as 0.
    ''' </summary>
    Friend WithEvents CheckBox53 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox


    '**********************
    '   文字列ＪＯＢメソッド
    '   引数: dblX1,dblY1 印字位置
    '         lngCount　　出力数
    '**********************
    Private Sub TextJob(ByVal dblX1 As Double, ByVal dblY1 As Double, ByVal lngCount As Long)

        Dim dblKakudo As Double     '角度
        Dim strCode As String       '登録コード
        Dim dblMojiW As Double      '文字幅
        Dim HenkouText As String    '連番処理後の文字列
        Dim Size_Num As Integer     '文字数

        Dim sRep As String          '置換文字列

        Dim Base As Double '開始文字列(Number型)
        Dim Step_Val As Double '増分値(Number型)


        '角度
        If Me.CheckBox44.Checked Then
            ' Val reads only the leading number, so an empty or non-numeric angle gives 0, the
            ' same as leaving the box unchecked.
            dblKakudo = Val(Me.TextBox17.Text)
        Else
            dblKakudo = 0
        End If

        '登録コード
        strCode = CStr(ComboBox8.SelectedIndex + 1)

        HenkouText = Me.TextBox8.Text

        'Add 2006/5/3 増分処理
        Size_Num = Len(Me.TextBox19.Text)  'Base文字列の文字数
        ' The length of the base text, not its value, sets the counter width. Base "001" gives
        ' Size_Num 3 and sRep "000", so leading zeros typed in TextBox19 are kept.
        sRep = New String("0"c, Size_Num)
        If Me.CheckBox53.Checked = True Then
            'デフォルトは増加チェックONとする
            Base = Val(Me.TextBox19.Text)
            Step_Val = Val(Me.TextBox7.Text)

            ' The counter value is Base + Step_Val × lngCount. Base "001", step 1 and lngCount 4
            ' give 5; "5" fits in 3 characters, so Right("0005", 3) yields "005". A negative value
            ' that fits, such as -2 for base "01", comes out as "-2".
            If Size_Num >= Len(CStr(Base + Step_Val * lngCount)) Then
                HenkouText = HenkouText & Microsoft.VisualBasic.Strings.Right(sRep & CStr(Base + Step_Val * lngCount), Size_Num)
            Else
                ' A value with more digits than the base text is appended in full. For example,
                ' base "01" and value 123 give "123".
                HenkouText = HenkouText & CStr(Base + Step_Val * lngCount)
            End If
        End If

        '文字幅を求める
        dblMojiW = Moji_Wide(HenkouText, CL.JwcTempData.SudtHeader.strHcw(strCode), CL.JwcTempData.SudtHeader.strHcd(strCode))

        'フォーマット: ch x y 幅 回転角 "文字列"
        With Me.strWbuff
            ' dblMojiW is the run length from Moji_Wide, using the width and spacing of type
            ' strCode. strCode is the 1-based ComboBox8 selection as text, and no selection gives
            ' "0".
            .Append("ch ")
            .Append(CStr(dblX1))
            .Append(" ")
            .Append(CStr(dblY1))
            .Append(" ")
            ' RAD_CHANGE is π/180, which turns degrees into radians. Width and height
            ' together give the text direction: width 10 at 30° writes 8.66 and 5.
            .Append(CStr(dblMojiW * System.Math.Cos(dblKakudo * RAD_CHANGE)))  'X方向サイズ.
            .Append(" ")
            .Append(CStr(dblMojiW * System.Math.Sin(dblKakudo * RAD_CHANGE)))  'Ｙ方向サイズ.
            .Append(" ")
            .Append(Chr(34))
            .Append(HenkouText)
            .Append(vbCrLf)
        End With
    End Sub

    '**********************
    '   ポイントＪＯＢメソッド
    '   引数: dblX1,dblY1 印字位置
    '         
    '**********************
    Private Sub PointJob(ByVal dblX1 As Double, ByVal dblY1 As Double)

        'Add 2006/6/2 Z値・レーヤ保存設定処理
        If Me.CheckBox47.Checked = True Then
            ' The "z3" line is written before every point while CheckBox47 is checked, so n points
            ' add n such lines.
            strWbuff.Append("z3" & vbCrLf)
        End If

        'フォーマット: pt x y
        With Me.strWbuff
            .Append("pt " & CStr(dblX1) & " " & CStr(dblY1) & vbCrLf)
        End With
    End Sub

    '**********************
    '   ポイントマークＪＯＢメソッド
    '   引数: dblX1,dblY1 印字位置
    '**********************
    Private Sub PointMarkJob(ByVal dblX1 As Double, ByVal dblY1 As Double)

        Dim dblPointW, dblPointH As Double
        Dim intMarkCode As Integer

        ' Width and height go out as typed; Val turns an empty box into 0.
        dblPointW = Val(Me.TextBox6.Text)
        dblPointH = Val(Me.TextBox15.Text)

        ' The combo index maps to a signed mark code that skips 0. Indices 0 to 6 give -7 to -1,
        ' and index 7 onward gives 1, 2 and so on. With nothing selected (index -1) the code is
        ' -8.
        If Me.ComboBox15.SelectedIndex >= 7 Then
            intMarkCode = Me.ComboBox15.SelectedIndex - 6
        Else
            intMarkCode = Me.ComboBox15.SelectedIndex - 7
        End If

        'フォーマット: pt x y 幅 高さ マークコード().
        With Me.strWbuff
            .Append("pt ")
            .Append(CStr(dblX1))
            .Append(" ")
            .Append(CStr(dblY1))
            .Append(" ")
            .Append(CStr(dblPointW))
            .Append(" ")
            .Append(CStr(dblPointH))
            .Append(" ")
            .Append(CStr(intMarkCode))
            .Append(vbCrLf)
        End With
    End Sub

    '*******************************************************
    '   円ＪＯＢメソッド
    '   引数: dblX1,dblY1 中心点位置
    '         
    '*******************************************************
    Private Sub CircleJob(ByVal dblX1 As Double, ByVal dblY1 As Double)

        Dim intCount As Integer     '同心円数
        Dim dblR, dblR_step, dblTemp As Double
        Dim I As Long

        '同心円数をカウント
        intCount = CInt(Val(Me.TextBox14.Text))
        '処理単位を求める
        dblTemp = Val(Me.TextBox5.Text)
        ' With intCount 4 and radius 10 the step is 2.5, giving circles of 2.5, 5, 7.5 and 10, so
        ' the last one has the full radius. A count of 0 makes this Double division give infinity
        ' or NaN without an error, but then only the Else branch runs.
        dblR_step = dblTemp / intCount
        '最大外側半径を求める
        dblR = Val(Me.TextBox5.Text)

        With Me.strWbuff
            ' A count below 1, an empty box included, writes a single circle of the full radius.
            If intCount >= 1 Then
                For I = 1 To intCount
                    .Append("ci ")
                    .Append(CStr(dblX1))
                    .Append(" ")
                    .Append(CStr(dblY1))
                    .Append(" ")

                    .Append(CStr((I) * dblR_step))
                    .Append(vbCrLf)
                Next I
            Else
                .Append("ci ")
                .Append(CStr(dblX1))
                .Append(" ")
                .Append(CStr(dblY1))
                .Append(" ")
                .Append(CStr(dblR))
                .Append(vbCrLf)
            End If

            'Add 2006/3/16 塗りつぶし判断
            If CheckBox50.Checked = True Then
                ' The fill is written after the outlines. An "lc10" line carries PictureBox5's
                ' colour as a Win32 colour number. The "sc" line then covers a full turn at the
                ' outer radius, whatever the circle count.
                .Append("lc10 ")
                .Append(CStr(ColorTranslator.ToWin32(Me.PictureBox5.BackColor)))
                .Append(vbCrLf)
                'フォーマット：sc x y 半径 長短比 傾き角 開始角 終了角 塗りつぶし率
                .Append("sc ")
                .Append(CStr(dblX1))
                .Append(" ")
                .Append(CStr(dblY1))
                .Append(" ")
                .Append(CStr(dblR))
                .Append(" 1 0 0 6.28318530717959 100")
                .Append(vbCrLf)
            End If
        End With
    End Sub

    '******************************************************
    '   四角ＪＯＢメソッド
    '   引数: dblX1,dblY1 中心点位置
    '        
    '******************************************************
    Private Sub BoxJob(ByVal dblX1 As Double, ByVal dblY1 As Double)

        Dim dblX_1, dblY_1, dblX_2, dblY_2 As Double
        Dim dblX_3, dblY_3, dblX_4, dblY_4 As Double
        ' Corners are built unrotated, half the side away from the centre, in the order (−,−),
        ' (−,+), (+,+), (+,−). Side 10 at (0,0) gives (-5,-5), (-5,5), (5,5), (5,-5). Each corner
        ' is next to the one before, so the four edges close the square.
        Dim dblKaitenKaku As Double

        '回転角度を求める
        dblKaitenKaku = Val(Me.TextBox13.Text)

        '開始点を求める
        dblX_1 = dblX1 - Val(Me.TextBox4.Text) / 2
        dblY_1 = dblY1 - Val(Me.TextBox4.Text) / 2
        '次点を求める
        dblX_2 = dblX1 - Val(Me.TextBox4.Text) / 2
        dblY_2 = dblY1 + Val(Me.TextBox4.Text) / 2
        'さらに次点を求める
        dblX_3 = dblX1 + Val(Me.TextBox4.Text) / 2
        dblY_3 = dblY1 + Val(Me.TextBox4.Text) / 2
        '終点を求める
        dblX_4 = dblX1 + Val(Me.TextBox4.Text) / 2
        dblY_4 = dblY1 - Val(Me.TextBox4.Text) / 2
        '回転角度が０でないとき、回転した先の座標を取得する
        If dblKaitenKaku <> 0 Then
            ' Each corner turns about the centre by the same angle in degrees. At angle 0 these
            ' calls are skipped and the corners are used as built.
            MojiRotation(dblX1, dblY1, dblX_1, dblY_1, dblKaitenKaku)
            MojiRotation(dblX1, dblY1, dblX_2, dblY_2, dblKaitenKaku)
            MojiRotation(dblX1, dblY1, dblX_3, dblY_3, dblKaitenKaku)
            MojiRotation(dblX1, dblY1, dblX_4, dblY_4, dblKaitenKaku)
        End If
        ' Each edge is a line with a leading space and two end points, with no command word. The
        ' fourth edge returns to the first corner.
        With Me.strWbuff
            '始点から次点までを描く
            .Append(" ")
            .Append(CStr(dblX_1))
            .Append(" ")
            .Append(CStr(dblY_1))
            .Append(" ")
            .Append(CStr(dblX_2))
            .Append(" ")
            .Append(CStr(dblY_2))
            .Append(vbCrLf)
            '次点からさらに次点を描く
            .Append(" ")
            .Append(CStr(dblX_2))
            .Append(" ")
            .Append(CStr(dblY_2))
            .Append(" ")
            .Append(CStr(dblX_3))
            .Append(" ")
            .Append(CStr(dblY_3))
            .Append(vbCrLf)
            '次点からさらに次点を描く
            .Append(" ")
            .Append(CStr(dblX_3))
            .Append(" ")
            .Append(CStr(dblY_3))
            .Append(" ")
            .Append(CStr(dblX_4))
            .Append(" ")
            .Append(CStr(dblY_4))
            .Append(vbCrLf)
            '次点から終点を描く
            .Append(" ")
            .Append(CStr(dblX_4))
            .Append(" ")
            .Append(CStr(dblY_4))
            .Append(" ")
            .Append(CStr(dblX_1))
            .Append(" ")
            .Append(CStr(dblY_1))
            .Append(vbCrLf)

            'Add 2006/3/16 塗りつぶし判断
            If CheckBox49.Checked = True Then
                ' The fill uses the corners after rotation, so it matches the outline. Its colour
                ' line comes before the "sl" polygon.
                .Append("lc10 ")
                .Append(CStr(ColorTranslator.ToWin32(Me.PictureBox4.BackColor)))
                .Append(vbCrLf)
                '　フォーマット2：sl x1 y1 x2 y2 x3 y3 x4 y4
                .Append("sl ")
                .Append(CStr(dblX_1))
                .Append(" ")
                .Append(CStr(dblY_1))
                .Append(" ")
                .Append(CStr(dblX_2))
                .Append(" ")
                .Append(CStr(dblY_2))
                .Append(" ")
                .Append(CStr(dblX_3))
                .Append(" ")
                .Append(CStr(dblY_3))
                .Append(" ")
                .Append(CStr(dblX_4))
                .Append(" ")
                .Append(CStr(dblY_4))
                .Append(vbCrLf)
            End If

        End With
    End Sub


    '*************************************************
    '   三角ＪＯＢメソッド
    '   引数: dblX1,dblY1 中心点位置
    '         
    '********************************************************
    Private Sub TriangleJob(ByVal dblX1 As Double, ByVal dblY1 As Double)

        Dim dblX_1, dblY_1, dblX_2, dblY_2 As Double
        Dim dblX_3, dblY_3 As Double
        ' The triangle is equilateral with side s and centred on its centroid: the base lies
        ' s/(2√3) below the centre and the apex s/√3 above. For s = 6 at (0,0) the corners are
        ' (-3,-1.732), (3,-1.732) and (0,3.464), and the height 5.196 equals s·√3/2.
        Dim dblKaitenKaku As Double

        '回転角度を求める
        dblKaitenKaku = Val(Me.TextBox12.Text)

        '開始点を求める
        dblX_1 = dblX1 - Val(Me.TextBox3.Text) / 2
        dblY_1 = dblY1 - Val(Me.TextBox3.Text) / 2 / Math.Sqrt(3)

        '次点を求める
        dblX_2 = dblX1 + Val(Me.TextBox3.Text) / 2
        dblY_2 = dblY1 - Val(Me.TextBox3.Text) / 2 / Math.Sqrt(3)
        '最後の点を求める
        dblX_3 = dblX1
        dblY_3 = dblY1 + Val(Me.TextBox3.Text) / Math.Sqrt(3)

        '角度が０でないとき、回転した先の座標を取得する
        If dblKaitenKaku <> 0 Then
            MojiRotation(dblX1, dblY1, dblX_1, dblY_1, dblKaitenKaku)
            MojiRotation(dblX1, dblY1, dblX_2, dblY_2, dblKaitenKaku)
            MojiRotation(dblX1, dblY1, dblX_3, dblY_3, dblKaitenKaku)
        End If
        ' The three edges are written as 1–2, 3–1 and 3–2, in the same two-point form as BoxJob's
        ' edges.
        With Me.strWbuff
            '始点から次点までを描く
            .Append(" ")
            .Append(CStr(dblX_1))
            .Append(" ")
            .Append(CStr(dblY_1))
            .Append(" ")
            .Append(CStr(dblX_2))
            .Append(" ")
            .Append(CStr(dblY_2))
            .Append(vbCrLf)
            '次点からさらに次点を描く
            .Append(" ")
            .Append(CStr(dblX_3))
            .Append(" ")
            .Append(CStr(dblY_3))
            .Append(" ")
            .Append(CStr(dblX_1))
            .Append(" ")
            .Append(CStr(dblY_1))
            .Append(vbCrLf)
            '次点から終点を描く
            .Append(" ")
            .Append(CStr(dblX_3))
            .Append(" ")
            .Append(CStr(dblY_3))
            .Append(" ")
            .Append(CStr(dblX_2))
            .Append(" ")
            .Append(CStr(dblY_2))
            .Append(vbCrLf)

            'Add 2006/3/16 塗りつぶし判断
            If CheckBox48.Checked = True Then
                ' When CheckBox48 is checked, the rotated corners are filled in PictureBox3's
                ' colour.
                .Append("lc10 ")
                .Append(CStr(ColorTranslator.ToWin32(Me.PictureBox3.BackColor)))
                .Append(vbCrLf)
                'フォーマット2：sl x1 y1 x2 y2 x3 y3
                .Append("sl ")
                .Append(CStr(dblX_1))
                .Append(" ")
                .Append(CStr(dblY_1))
                .Append(" ")
                .Append(CStr(dblX_2))
                .Append(" ")
                .Append(CStr(dblY_2))
                .Append(" ")
                .Append(CStr(dblX_3))
                .Append(" ")
                .Append(CStr(dblY_3))
                .Append(vbCrLf)
            End If

        End With
    End Sub
    '****************************************************
    '   罰ＪＯＢメソッド
    '   引数: dblX1,dblY1 中心点位置
    '         
    '***********************************************************
    Private Sub BatsuJob(ByVal dblX1 As Double, ByVal dblY1 As Double)

        Dim dblX_1, dblY_1, dblX_2, dblY_2 As Double
        Dim dblX_3, dblY_3, dblX_4, dblY_4 As Double
        ' The two strokes are the diagonals of a square whose side is TextBox2. Side 10 at (0,0)
        ' gives (-5,-5) to (5,5) and (-5,5) to (5,-5), each about 14.14 long.
        Dim dblKaitenKaku As Double

        '回転角度を求める
        dblKaitenKaku = Val(Me.TextBox11.Text)
        '最初の線の開始点を求める
        dblX_1 = dblX1 - Val(Me.TextBox2.Text) / 2
        dblY_1 = dblY1 - Val(Me.TextBox2.Text) / 2
        '最初の線の終了点を求める
        dblX_2 = dblX1 + Val(Me.TextBox2.Text) / 2
        dblY_2 = dblY1 + Val(Me.TextBox2.Text) / 2

        '二本目の線の開始点を求める
        dblX_3 = dblX1 - Val(Me.TextBox2.Text) / 2
        dblY_3 = dblY1 + Val(Me.TextBox2.Text) / 2
        '二本目の線の終了点を求める
        dblX_4 = dblX1 + Val(Me.TextBox2.Text) / 2
        dblY_4 = dblY1 - Val(Me.TextBox2.Text) / 2

        '角度が０でないとき、回転した先の座標を取得する
        If dblKaitenKaku <> 0 Then
            MojiRotation(dblX1, dblY1, dblX_1, dblY_1, dblKaitenKaku)
            MojiRotation(dblX1, dblY1, dblX_2, dblY_2, dblKaitenKaku)
            MojiRotation(dblX1, dblY1, dblX_3, dblY_3, dblKaitenKaku)
            MojiRotation(dblX1, dblY1, dblX_4, dblY_4, dblKaitenKaku)
        End If
        ' This shape has no fill option, so only the two strokes are written.
        With Me.strWbuff
            '左上と右下をつなぐ
            .Append(" ")
            .Append(CStr(dblX_1))
            .Append(" ")
            .Append(CStr(dblY_1))
            .Append(" ")
            .Append(CStr(dblX_2))
            .Append(" ")
            .Append(CStr(dblY_2))
            .Append(vbCrLf)
            ''左下と右上をつなぐ
            .Append(" ")
            .Append(CStr(dblX_3))
            .Append(" ")
            .Append(CStr(dblY_3))
            .Append(" ")
            .Append(CStr(dblX_4))
            .Append(" ")
            .Append(CStr(dblY_4))
            .Append(vbCrLf)
        End With
    End Sub
    '**************************************************
    '   単一線ＪＯＢメソッド
    '   引数: dblX1,dblY1 中心点位置
    '         
    '********************************************************
    Private Sub LineJob(ByVal dblX1 As Double, ByVal dblY1 As Double)

        Dim dblX_1, dblY_1, dblX_2, dblY_2 As Double
        ' The single stroke follows the square's rising diagonal, so at rotation 0 it lies at 45°.
        ' Its length is the TextBox1 value times √2, and the rotation is added to that 45°.
        Dim dblKaitenKaku As Double

        '回転角度を求める
        dblKaitenKaku = Val(Me.TextBox10.Text)

        '最初の線の開始点を求める
        dblX_1 = dblX1 - Val(Me.TextBox1.Text) / 2
        dblY_1 = dblY1 - Val(Me.TextBox1.Text) / 2
        '最初の線の終了点を求める
        dblX_2 = dblX1 + Val(Me.TextBox1.Text) / 2
        dblY_2 = dblY1 + Val(Me.TextBox1.Text) / 2
        '角度が０でないとき、回転した先の座標を取得する
        If dblKaitenKaku <> 0 Then
            MojiRotation(dblX1, dblY1, dblX_1, dblY_1, dblKaitenKaku)
            MojiRotation(dblX1, dblY1, dblX_2, dblY_2, dblKaitenKaku)
        End If
        With Me.strWbuff
            '左上と右下をつなぐ

            .Append(" ")
            .Append(CStr(dblX_1))
            .Append(" ")
            .Append(CStr(dblY_1))
            .Append(" ")
            .Append(CStr(dblX_2))
            .Append(" ")
            .Append(CStr(dblY_2))
            .Append(vbCrLf)

        End With
    End Sub

    '**********************************************************
    '  円－線交点計算メソッド
    '  入力: Circle   円要素データ
    '       　Line   線要素データ
    '  出力：なし
    '************************************

    Private Sub Cross_Circle_Line(ByVal Circle As jwc_tenp_read.P_Enko, ByVal Line As jwc_tenp_read.P_Sen)

        ' The foot of the perpendicular from the centre is the point of the line nearest the
        ' centre. Its distance d to the centre decides the case: about r means the line touches,
        ' more than r means no crossing, and less than r means two crossings.
        Dim dblLineAngle As Double '線の角度
        Dim dblGap As Double '仮の座標と円の中心点との直線距離と半径との差
        Dim pntFoot As JwwDataGlobal.Point '求める座標の仮の座標
        Dim pntReturnPnt As JwwDataGlobal.Point '求める座標
        Dim dblDistance_TP_CP As Double '仮の座標と円の中心点との直線距離(Double型)
        Dim dblKyori As Double '水平距離と仮の座標と端点との直線距離


        '始点と終点の中点とし中心点の垂線と直線との交点を求める
        pntFoot = GetPointOnPerpendicular(Circle.dblX1, Circle.dblY1, Line.dblX1, Line.dblY1, Line.dblX2, Line.dblY2)

        '円中心と仮の座標との距離を求める
        dblDistance_TP_CP = GetDistancePointPoint(pntFoot.dblX, pntFoot.dblY, Circle.dblX1, Circle.dblY1)

        '仮の座標と円の中心点との直線距離と半径の長さと比べて同じなら、交点として設定
        dblGap = dblDistance_TP_CP - Circle.dblHankei

        ' Within ZERO of the radius the line touches, and the foot itself is the only candidate.
        If dblGap >= -ZERO AndAlso dblGap <= ZERO Then
            '交点が円弧上と直線上にあるかどうかを判断
            If JudgePointOnEllipse(pntFoot.dblX, pntFoot.dblY, Circle) AndAlso _
                JudgePointInRect(pntFoot.dblX, pntFoot.dblY, Line.dblX1, Line.dblY1, Line.dblX2, Line.dblY2) Then
                '交点として設定
                dblCrossX.Add(pntFoot.dblX)
                ' Each kept point gets an entry at the same index in both lists, and the count
                ' goes up with it.
                dblCrossY.Add(pntFoot.dblY)
                '交点カウントを加算
                lngCrossCount = lngCrossCount + 1
            End If
        ElseIf dblGap > 0 Then
            '円と垂線は交わり無い場合
            '処理なし
        ElseIf dblGap < 0 Then
            '水平距離を求める
            dblKyori = Math.Sqrt(Math.Pow(Circle.dblHankei, 2) - Math.Pow(dblDistance_TP_CP, 2))
            '頂点角度を求める
            dblLineAngle = GetAngle(Line.dblX1, Line.dblY1, Line.dblX2, Line.dblY2)
            '中点に水平距離を引いて水平距離の始点の座標を求める
            pntReturnPnt.dblX = pntFoot.dblX - dblKyori * Math.Cos(dblLineAngle)
            ' Half the chord is √(r²−d²), and the two points lie that far either way from the foot
            ' along the line's direction. For r 5 at (0,0) and a line from (-10,3) to (10,3), the
            ' foot is (0,3), d is 3, half the chord is 4, and the points are (-4,3) and (4,3).
            pntReturnPnt.dblY = pntFoot.dblY - dblKyori * Math.Sin(dblLineAngle)
            ' A candidate is kept only if it lies on the circle or arc (JudgePointOnEllipse passes
            ' any point of a full circle) and on the segment (JudgePointInRect, within 1e-5).
            If JudgePointOnEllipse(pntReturnPnt.dblX, pntReturnPnt.dblY, Circle) AndAlso _
                JudgePointInRect(pntReturnPnt.dblX, pntReturnPnt.dblY, Line.dblX1, Line.dblY1, Line.dblX2, Line.dblY2) Then
                '線と円の交点になるかを求める
                '交点として設定
                dblCrossX.Add(pntReturnPnt.dblX)
                dblCrossY.Add(pntReturnPnt.dblY)
                '交点カウントを加算
                lngCrossCount = lngCrossCount + 1
            End If
            '中点に水平距離を加えて水平距離の端点の座標を求める
            pntReturnPnt.dblX = pntFoot.dblX + dblKyori * Math.Cos(dblLineAngle)
            ' Each candidate is tested on its own, so a segment that ends inside the circle adds
            ' only the point it reaches.
            pntReturnPnt.dblY = pntFoot.dblY + dblKyori * Math.Sin(dblLineAngle)
            If JudgePointOnEllipse(pntReturnPnt.dblX, pntReturnPnt.dblY, Circle) AndAlso _
                JudgePointInRect(pntReturnPnt.dblX, pntReturnPnt.dblY, Line.dblX1, Line.dblY1, Line.dblX2, Line.dblY2) Then
                '線と円の交点になるかを求める
                '交点として設定
                dblCrossX.Add(pntReturnPnt.dblX)
                dblCrossY.Add(pntReturnPnt.dblY)
                '交点カウントを加算
                lngCrossCount = lngCrossCount + 1
            End If
        End If
    End Sub

    '**********************************************************
    '  円－円交点計算メソッド
    '  入力: Circle_1   円要素データ
    '       　Circle_2   円要素データ
    '  出力：なし
    '*********************************************************
    Private Sub Cross_Circle_to_Circle(ByVal Circle_1 As jwc_tenp_read.P_Enko, ByVal Circle_2 As jwc_tenp_read.P_Enko)

        Dim dblLengthAngle As Double '2円中心と線の角度を求める
        Dim dblKaku_2 As Double '求める座標を円中心を頂点とした三角の三つ目の線の角度
        Dim pntReturnPnt As JwwDataGlobal.Point '求める座標
        Dim dblDistance As Double '2円中心点の距離
        Dim dblGap As Double '2円中心間距離と2円半径の和との差
        'パス作業ポインタ＆回転座標
        If (Circle_1.dblHenpei <> 1) And (Circle_1.dblHenpei <> 0) Then
            ' Nothing is added when Circle_1's dblHenpei is anything other than 1 or 0.
            Exit Sub
        End If

        dblDistance = GetDistancePointPoint(Circle_1.dblX1, Circle_1.dblY1, Circle_2.dblX1, Circle_2.dblY1)

        '円中心同士を結ぶの線の角度を求める
        dblLengthAngle = GetAngle(Circle_1.dblX1, Circle_1.dblY1, Circle_2.dblX1, Circle_2.dblY1)

        '2円中心間距離と2円半径の長さと比べて外接する場合
        dblGap = dblDistance - (Circle_1.dblHankei + Circle_2.dblHankei)
        ' Circles touching from inside (centres more than 1e-5 apart, at a distance within 1e-5 of
        ' the radius difference) touch too. When the first circle is the smaller, the point lies
        ' opposite the second's centre.
        If dblDistance > ZERO AndAlso Math.Abs(dblDistance - Math.Abs(Circle_1.dblHankei - Circle_2.dblHankei)) <= ZERO Then
            ' Example: r1 2 at (0,0) and r2 3 at (1,0) have D 1 = |2−3|. r1 is the smaller, so the
            ' angle turns from 0 to π, and the point (-2,0) lies 3 from the second centre. This
            ' override must run before the gap test below.
            dblGap = 0
            If Circle_1.dblHankei < Circle_2.dblHankei Then dblLengthAngle = dblLengthAngle + Math.PI
        End If
        '外接または内接する場合の判断を行う
        If (dblGap >= -ZERO AndAlso dblGap <= ZERO) Then
            ' The touching point lies on the first circle along dblLengthAngle. For r1 2 at (0,0)
            ' and r2 3 at (5,0) the gap is 0 and the point is (2,0).
            pntReturnPnt.dblX = Circle_1.dblX1 + Circle_1.dblHankei * Math.Cos(dblLengthAngle)
            pntReturnPnt.dblY = Circle_1.dblY1 + Circle_1.dblHankei * Math.Sin(dblLengthAngle)

            '交点が2つの円弧上にあるかどうかを判断
            If JudgePointOnEllipse(pntReturnPnt.dblX, pntReturnPnt.dblY, Circle_1) AndAlso _
                JudgePointOnEllipse(pntReturnPnt.dblX, pntReturnPnt.dblY, Circle_2) Then
                dblCrossX.Add(pntReturnPnt.dblX)
                dblCrossY.Add(pntReturnPnt.dblY)
                '交点カウントを加算
                lngCrossCount = lngCrossCount + 1
            End If
        ElseIf dblGap > ZERO Then
            '処理なし
        ElseIf dblDistance < Math.Abs(Circle_1.dblHankei - Circle_2.dblHankei) OrElse dblDistance = 0 Then
            '一方の円が他方の内側にある（同心円を含む）場合、交点なし
        ElseIf dblGap < ZERO Then

            '内接する場合
            '線の角度を求める
            dblKaku_2 = Math.Acos((Math.Pow(dblDistance, 2) + Math.Pow(Circle_1.dblHankei, 2) - Math.Pow(Circle_2.dblHankei, 2)) / (2 * dblDistance * Circle_1.dblHankei))
            ' The branches above leave only D between |r1−r2| and r1+r2. By the law of cosines, θ
            ' is the angle at the first centre between the line to the second centre and the line
            ' to a crossing, so the points lie at the line's angle plus and minus θ. For r 5 at
            ' (0,0) and r 5 at (8,0), cos θ = (64+25−25)/80 = 0.8, giving (4,3) and (4,-3).
            pntReturnPnt.dblX = Circle_1.dblX1 + Circle_1.dblHankei * Math.Cos(dblLengthAngle + dblKaku_2)
            pntReturnPnt.dblY = Circle_1.dblY1 + Circle_1.dblHankei * Math.Sin(dblLengthAngle + dblKaku_2)
            '+側の場合の処理
            '2つ円上にあるかを判断
            If JudgePointOnEllipse(pntReturnPnt.dblX, pntReturnPnt.dblY, Circle_1) And JudgePointOnEllipse(pntReturnPnt.dblX, pntReturnPnt.dblY, Circle_2) Then
                dblCrossX.Add(pntReturnPnt.dblX)
                dblCrossY.Add(pntReturnPnt.dblY)
                '交点カウントを加算
                lngCrossCount = lngCrossCount + 1
            End If
            '-側の場合の処理
            '2つ円上にあるかを判断
            pntReturnPnt.dblX = Circle_1.dblX1 + Circle_1.dblHankei * Math.Cos(dblLengthAngle - dblKaku_2)
            ' Both points must lie on both arcs, so two arcs can yield 0, 1 or 2 crossings.
            pntReturnPnt.dblY = Circle_1.dblY1 + Circle_1.dblHankei * Math.Sin(dblLengthAngle - dblKaku_2)
            If (JudgePointOnEllipse(pntReturnPnt.dblX, pntReturnPnt.dblY, Circle_1) And _
                JudgePointOnEllipse(pntReturnPnt.dblX, pntReturnPnt.dblY, Circle_2)) Then
                dblCrossX.Add(pntReturnPnt.dblX)
                dblCrossY.Add(pntReturnPnt.dblY)
                '交点カウントを加算
                lngCrossCount = lngCrossCount + 1
            End If
        End If
    End Sub

    '**************************************
    '   点が円弧上にあるかを判断メソッド
    '  入力: dblX 求める座標x
    '      　dblY 求められる座標y
    '        udtEllipseData 円要素データ
    '  出力：なし
    '  戻り Boolean 線上にある場合 True ない場合 False
    '************************************************
    Public Function JudgePointOnEllipse(ByRef dblX As Double, ByRef dblY As Double, ByRef udtEllipseData As jwc_tenp_read.P_Enko) As Boolean

        Dim dblPointP As Single '座標点の角度
        Dim dblSp As Single '角度の範囲開始点
        Dim dblEp As Single '角度の範囲終了点

        ' A nonzero full-circle flag skips the angle test, so any point passes.
        JudgePointOnEllipse = False
        '全円処理の場合
        If udtEllipseData.bytZenenFlag Then
            JudgePointOnEllipse = True
            '5/16 バグとり
            GoTo On_Exit
        End If

        '開始＆終了角度を求める
        dblPointP = GetAngle(udtEllipseData.dblX1, udtEllipseData.dblY1, dblX, dblY)


        ' dblE_kaku acts as a signed sweep from dblS_kaku plus the tilt. A positive sweep runs
        ' forward. Otherwise the ends are swapped, so dblSp is the lower end before normalising. A
        ' sweep of 0 leaves a range only one angle wide.
        If 0 < udtEllipseData.dblE_kaku Then
            '開始点と終了点が逆の場合
            '開始点位置を決定する
            dblSp = udtEllipseData.dblS_kaku + udtEllipseData.dblKatamuki
            '　終了点位置を決定する
            dblEp = dblSp + udtEllipseData.dblE_kaku
        Else
            '開始点位置を決定する
            dblEp = udtEllipseData.dblS_kaku + udtEllipseData.dblKatamuki
            '　　終了点位置を決定する
            dblSp = dblEp + udtEllipseData.dblE_kaku
        End If

        ' Int rounds down, so negative angles also land in 0 to 2π; −π/2 becomes 3π/2.
        dblSp = dblSp - Int(dblSp / PAI2) * PAI2
        dblEp = dblEp - Int(dblEp / PAI2) * PAI2
        ' A Single cannot hold 2π: an end at 360° may round to just below it, while a point at 0
        ' moved one turn on (below) rounds to just above. So an end within 1e-5 of 2π is set to 2π.
        If PAI2 - dblEp < ZERO Then dblEp = PAI2

        ' A range that crosses 0 is unwrapped: 300° to 60° becomes 300° to 420°. A point at 30° is
        ' then moved to 390° below and passes, while a point at 200° stays below 300° and fails.
        If dblSp > dblEp Then
            '　　開始と終わりが0から2PI間になる場合
            dblEp = dblEp + PAI2
        End If
        '　　　点が0から2PI間にある場合
        ' A point below the start is also moved when the range does not wrap, so that a point at
        ' 0 meets a range that ends at 2π (360°).
        If dblSp > dblPointP Then
            dblPointP = dblPointP + PAI2
        End If
        ' Both ends of the range count as on the arc.
        If dblSp > dblPointP Then GoTo No_Exit
        If dblEp < dblPointP Then GoTo No_Exit


        JudgePointOnEllipse = True
' The result stays False unless the line above set it.
No_Exit:
On_Exit:
    End Function

    '**********************
    '   座標回転メソッド
    '   引数: dblCX,dblCY 回転中心
    '         dblX,dblY   回転する座標（回転後の座標を返す）
    '         dblKakudo   回転角度（度、反時計回り）
    '**********************
    Private Sub MojiRotation(ByVal dblCX As Double, ByVal dblCY As Double, ByRef dblX As Double, ByRef dblY As Double, ByVal dblKakudo As Double)
        Dim pntKaiten As JwwDataGlobal.Point

        ' The angle goes from degrees to radians with RAD_CHANGE, and MovePoint's other optional
        ' arguments are left out. dblX and dblY are overwritten, so callers pass their corner
        ' variables ByRef and read the turned point back from them.
        pntKaiten = JwwDataModify.MovePoint(dblX, dblY, dblCX, dblCY, , , , , dblKakudo * RAD_CHANGE)
        dblX = pntKaiten.dblX
        dblY = pntKaiten.dblY
    End Sub

    '**********************
    '   文字列幅メソッド
    '   引数: strMoji     文字列
    '         strHaba     文字種の文字幅
    '         strKankaku  文字種の文字間隔
    '   戻り: 文字列の幅
    '**********************
    Private Function Moji_Wide(ByVal strMoji As String, ByVal strHaba As String, ByVal strKankaku As String) As Double
        Dim udtMoji As JwwDataGlobal.Moji = Nothing

        ' Width and spacing arrive as text and pass through Val, so an empty or non-numeric entry
        ' counts as 0. The length itself comes from GetTextLength.
        udtMoji.strString = strMoji
        udtMoji.dblSizeX = Val(strHaba)
        udtMoji.dblKankaku = Val(strKankaku)
        Return JwwDataModify.GetTextLength(udtMoji)
    End Function

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox7_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox7.Validating
        'PNAME文字「増減値入力」制限
        If Me.TextBox7.Text <> "" Then
            ' Val gives 0 for text that does not start with a number, so "0" and "abc" are both
            ' refused and focus stays in the box. An empty box is let through, and TextJob then
            ' reads a step of 0.
            If Val(Me.TextBox7.Text) = 0 Then
                e.Cancel = True
                MsgBox("増減値が不正です。", MsgBoxStyle.Critical, Me.Text)
            End If
        End If
    End Sub


End Class
