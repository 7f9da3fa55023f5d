' Builds text commands for one stored template figure and appends them to the shared buffer
' strWbuff, placed at (dbl_X, dbl_Y) plus an optional offset and turned by dbl_Kakudo about
' (dbl_X, dbl_Y). Six element arrays are walked in a fixed order: lines, arcs, texts, points,
' solids, then dimensions. Every output coordinate is the stored coordinate plus the insertion
' point plus the offset, passed through MojiRotation. Group layer, layer, colour and line type are
' cached across all six kinds, so a setting line is written only when its value changes from the
' last element that set it. intLineType and intLineColor, when non-zero, replace the stored type
' and colour.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''******************************************************************************
    ''機能：要素分マクロ条件式作成サブルーチン２
    ''戻値：
    ''機能説明：要素分マクロ条件式作成サブルーチン２を行う
    ''備考：
    ''　　：座標回転処理追加
    ''******************************************************************************
    Private Sub Element_Data_Set_2(ByVal Czukei As jwc_tenp_read, ByVal dbl_X As Double, ByVal dbl_Y As Double, ByVal dbl_Kakudo As Double, _
                                   Optional ByVal dblOffSetX As Double = 0, Optional ByVal dblOffSetY As Double = 0, _
                                   Optional ByVal intLineType As Integer = 0, Optional ByVal intLineColor As Integer = 0)
        ' Shared loop index for all six arrays. Each array is read from index 1 to UBound, so slot
        ' 0 is never output, and a UBound of 0 means that kind has no elements and its block is
        ' skipped.
        Dim i As Long

        ' Xs/Ys hold the first point of an element, and Xe/Ye hold the second point or, for texts,
        ' the direction vector. Xd1/Yd1 and Xd2/Yd2 hold the third and fourth solid corners.
        Dim Xs As Double           '座標保管場所
        Dim Ys As Double           '座標保管場所
        Dim Xe As Double           '座標保管場所
        Dim Ye As Double           '座標保管場所
        Dim Xd1 As Double          '座標保管場所
        Dim Yd1 As Double          '座標保管場所
        Dim Xd2 As Double          '座標保管場所
        Dim Yd2 As Double          '座標保管場所

        ' These four caches are declared once and shared by every element kind. An arc that
        ' follows a line on the same layer therefore writes no new ly line. This works only
        ' because the blocks run in sequence and the output is read in the same order.
        Dim strGLayerN As String   'ｸﾞﾙｰﾌﾟﾚｲﾔｰ番号保存用
        Dim strLayerN As String    'ﾚｲﾔｰ番号保存用
        Dim Col_No As String       'ｶﾗｰ番号保存用
        Dim strTypeN As String     'ﾗｲﾝﾀｲﾌﾟ保存用

        Dim KatamukiKaku As Double

        ' Starting the caches empty makes the first element that checks a cache write its setting
        ' line. Hex and CStr of a number never give an empty string, so that first comparison
        ' always differs.
        strGLayerN = ""
        strLayerN = ""
        Col_No = ""
        strTypeN = ""

        ' An intLineType above 0 replaces every element's type, and 0 keeps the stored
        ' type. It is written once up front so the forced type is already set for texts, points
        ' and solids, which never write lt themselves.
        If intLineType > 0 Then
            strWbuff.Append("lt")
            strWbuff.Append(CStr(intLineType))
            strWbuff.Append(vbCrLf)
        End If
        With Czukei
            ''線分
            If UBound(.JwcTempData.SudtSen) <> 0 Then   'Check Line1
                For i = 1 To UBound(.JwcTempData.SudtSen)
                    ' Translation happens before rotation. For example, stored X 10, dbl_X 100 and
                    ' dblOffSetX 5 give Xs = 115. That value then goes to MojiRotation about (100,
                    ' Y), so the offset is turned with the figure rather than added after the
                    ' turn.
                    Xs = .JwcTempData.SudtSen(i).dblX1 + dbl_X + dblOffSetX
                    Ys = .JwcTempData.SudtSen(i).dblY1 + dbl_Y + dblOffSetY
                    Xe = .JwcTempData.SudtSen(i).dblX2 + dbl_X + dblOffSetX
                    Ye = .JwcTempData.SudtSen(i).dblY2 + dbl_Y + dblOffSetY
                    ' Both end points share the same pivot and angle. Xs/Ys and Xe/Ye are written
                    ' out after these calls, so the output depends on MojiRotation updating them
                    ' in place.
                    Call MojiRotation(dbl_X, dbl_Y, Xs, Ys, dbl_Kakudo)
                    Call MojiRotation(dbl_X, dbl_Y, Xe, Ye, dbl_Kakudo)
                    ' Layer numbers are written as lowercase hex. A group layer of 10 gives Hex
                    ' "A", which becomes "a", so the line written is "lga". The cache holds this
                    ' converted text, so the comparison is made on the same form.
                    If strGLayerN <> StrConv(Hex(.JwcTempData.SudtSen(i).shtGLayer), vbLowerCase) Then
                        strGLayerN = StrConv(Hex(.JwcTempData.SudtSen(i).shtGLayer), vbLowerCase)
                        strWbuff.Append("lg")
                        strWbuff.Append(strGLayerN)
                        strWbuff.Append(vbCrLf)
                    End If
                    If strLayerN <> StrConv(Hex(.JwcTempData.SudtSen(i).shtLayer), vbLowerCase) Then
                        strLayerN = StrConv(Hex(.JwcTempData.SudtSen(i).shtLayer), vbLowerCase)
                        strWbuff.Append("ly")
                        strWbuff.Append(strLayerN)
                        strWbuff.Append(vbCrLf)
                    End If
                    ' Col_No always records the stored pen colour, even when intLineColor forces a
                    ' colour. As a result, the forced lc line is written again each time the
                    ' stored colour changes between elements. The assignment relies on implicit
                    ' number-to-string conversion.
                    If Col_No <> CStr(.JwcTempData.SudtSen(i).shtPenColor) Then
                        Col_No = .JwcTempData.SudtSen(i).shtPenColor
                        If intLineColor = 0 Then
                            strWbuff.Append("lc")
                            strWbuff.Append(Col_No)
                            strWbuff.Append(vbCrLf)
                        Else
                            strWbuff.Append("lc")
                            strWbuff.Append(CStr(intLineColor))
                            strWbuff.Append(vbCrLf)
                        End If

                    End If
                    If strTypeN <> CStr(.JwcTempData.SudtSen(i).shtType) Then
                        strTypeN = .JwcTempData.SudtSen(i).shtType
                        ' strTypeN tracks the stored type, not the one written, so the forced type
                        ' is written again each time the stored type changes.
                        If intLineType > 0 Then
                            strWbuff.Append("lt")
                            strWbuff.Append(CStr(intLineType))
                            strWbuff.Append(vbCrLf)
                        Else
                            strWbuff.Append("lt")
                            strWbuff.Append(strTypeN)
                            strWbuff.Append(vbCrLf)
                        End If
                    End If
                    '線は空白で始まる
                    strWbuff.Append(" ")
                    ' A line element is written as a leading space followed by four
                    ' space-separated numbers, "x1 y1 x2 y2", all after translation and rotation.
                    strWbuff.Append(CStr(Xs))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Ys))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Xe))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Ye))
                    strWbuff.Append(vbCrLf)
                Next      'Check Line2
            End If        'Check Line3

            ''円弧
            If UBound(.JwcTempData.SudtEnko) <> 0 Then  'Check Arc[Enko]1
                For i = 1 To UBound(.JwcTempData.SudtEnko)
                    ' Only the arc centre is moved and rotated. Radius, start angle, end angle and
                    ' the flattening value are written exactly as stored.
                    Xs = .JwcTempData.SudtEnko(i).dblX1 + dbl_X + dblOffSetX
                    Ys = .JwcTempData.SudtEnko(i).dblY1 + dbl_Y + dblOffSetY
                    ' The tilt is adjusted by KakudoHosei from the stored tilt and dbl_Kakudo
                    ' before the centre is rotated. The adjusted value goes out as the last field
                    ' of a partial arc.
                    KatamukiKaku = KakudoHosei(.JwcTempData.SudtEnko(i).dblKatamuki, dbl_Kakudo)
                    Call MojiRotation(dbl_X, dbl_Y, Xs, Ys, dbl_Kakudo)

                    ' Arcs use the same caches as lines. A run of lines and arcs on one layer,
                    ' colour and type therefore emits its settings only once.
                    If strGLayerN <> StrConv(Hex(.JwcTempData.SudtEnko(i).shtGLayer), vbLowerCase) Then
                        strGLayerN = StrConv(Hex(.JwcTempData.SudtEnko(i).shtGLayer), vbLowerCase)
                        strWbuff.Append("lg")
                        strWbuff.Append(strGLayerN)                'ｸﾞﾙｰﾌﾟﾚｲﾔｰ
                        strWbuff.Append(vbCrLf)
                    End If
                    If strLayerN <> StrConv(Hex(.JwcTempData.SudtEnko(i).shtLayer), vbLowerCase) Then
                        strLayerN = StrConv(Hex(.JwcTempData.SudtEnko(i).shtLayer), vbLowerCase)
                        strWbuff.Append("ly")
                        strWbuff.Append(strLayerN)           'ﾚｲﾔｰ
                        strWbuff.Append(vbCrLf)
                    End If
                    If Col_No <> CStr(.JwcTempData.SudtEnko(i).shtPenColor) Then
                        Col_No = .JwcTempData.SudtEnko(i).shtPenColor
                        If intLineColor = 0 Then
                            strWbuff.Append("lc")
                            strWbuff.Append(Col_No)
                            strWbuff.Append(vbCrLf)
                        Else
                            strWbuff.Append("lc")
                            strWbuff.Append(CStr(intLineColor))
                            strWbuff.Append(vbCrLf)
                        End If


                    End If
                    If strTypeN <> CStr(.JwcTempData.SudtEnko(i).shtType) Then
                        strTypeN = .JwcTempData.SudtEnko(i).shtType
                        If intLineType > 0 Then
                            strWbuff.Append("lt")
                            strWbuff.Append(CStr(intLineType))
                            strWbuff.Append(vbCrLf)
                        Else
                            strWbuff.Append("lt")
                            strWbuff.Append(strTypeN)
                            strWbuff.Append(vbCrLf)
                        End If
                    End If
                    ' An arc line has the form "ci cx cy r". When bytZenenFlag is not 1, it goes
                    ' on with start angle, end angle, flattening and the adjusted tilt, giving
                    ' eight fields after "ci".
                    strWbuff.Append("ci ")
                    strWbuff.Append(CStr(Xs))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Ys))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(.JwcTempData.SudtEnko(i).dblHankei))
                    ' Only the value 1 ends the record after the radius. Any other flag value adds
                    ' the four extra arc fields.
                    If .JwcTempData.SudtEnko(i).bytZenenFlag = 1 Then
                        strWbuff.Append(vbCrLf)
                    Else
                        strWbuff.Append(" ")
                        strWbuff.Append(CStr(.JwcTempData.SudtEnko(i).dblS_kaku))
                        strWbuff.Append(" ")
                        strWbuff.Append(CStr(.JwcTempData.SudtEnko(i).dblE_kaku))
                        strWbuff.Append(" ")
                        strWbuff.Append(CStr(.JwcTempData.SudtEnko(i).dblHenpei))
                        strWbuff.Append(" ")
                        strWbuff.Append(CStr(KatamukiKaku))
                        strWbuff.Append(vbCrLf)
                    End If
                Next                          'Check Arc[Enko]2
            End If                            'Check Arc[Enko]3

            ''文字印字
            If UBound(.JwcTempData.SudtMoji) <> 0 Then  'Check Mozi[Moji]1
                For i = 1 To UBound(.JwcTempData.SudtMoji)

                    ' The text start point is translated and rotated the same way as a line end
                    ' point.
                    Xs = .JwcTempData.SudtMoji(i).dblX1 + dbl_X + dblOffSetX
                    Ys = .JwcTempData.SudtMoji(i).dblY1 + dbl_Y + dblOffSetY
                    Call MojiRotation(dbl_X, dbl_Y, Xs, Ys, dbl_Kakudo)

                    ' dbl_LX/dbl_LY are rotated about the origin and are not translated, so they
                    ' are treated as a direction or size vector. For example, with a 90-degree
                    ' turn, (10, 0) would be expected to become (0, 10) if MojiRotation turns
                    ' counter-clockwise.
                    Xe = .JwcTempData.SudtMoji(i).dbl_LX
                    Ye = .JwcTempData.SudtMoji(i).dbl_LY
                    Call MojiRotation(0, 0, Xe, Ye, dbl_Kakudo)

                    If strGLayerN <> StrConv(Hex(.JwcTempData.SudtMoji(i).shtGLayer), vbLowerCase) Then
                        strGLayerN = StrConv(Hex(.JwcTempData.SudtMoji(i).shtGLayer), vbLowerCase)
                        strWbuff.Append("lg")
                        strWbuff.Append(strGLayerN)               'ｸﾞﾙｰﾌﾟﾚｲﾔｰ
                        strWbuff.Append(vbCrLf)
                    End If
                    If strLayerN <> StrConv(Hex(.JwcTempData.SudtMoji(i).shtLayer), vbLowerCase) Then
                        strLayerN = StrConv(Hex(.JwcTempData.SudtMoji(i).shtLayer), vbLowerCase)
                        strWbuff.Append("ly")
                        strWbuff.Append(strLayerN)          'ﾚｲﾔｰ
                        strWbuff.Append(vbCrLf)
                    End If
                    ' Texts compare shtColor against the same Col_No used by line pen colours. A
                    ' text whose colour number equals the last line's pen colour therefore writes
                    ' no cn line and reuses the earlier setting.
                    If Col_No <> CStr(.JwcTempData.SudtMoji(i).shtColor) Then
                        Col_No = .JwcTempData.SudtMoji(i).shtColor
                        If intLineColor = 0 Then
                            ' strType is compared with the number 0. A value of 0 writes a full
                            ' "cn0 width height spacing colour" line. Any other value writes "cn"
                            ' followed directly by the strType text, without size or colour.
                            Select Case .JwcTempData.SudtMoji(i).strType
                                Case 0                                                              '自動
                                    strWbuff.Append("cn0 ")                                         'ﾌｫﾝﾄ番号
                                    strWbuff.Append(CStr(.JwcTempData.SudtMoji(i).dblWide))         '文字横幅
                                    strWbuff.Append(" ")
                                    strWbuff.Append(CStr(.JwcTempData.SudtMoji(i).dblHight))        '文字高さ
                                    strWbuff.Append(" ")
                                    strWbuff.Append(CStr(.JwcTempData.SudtMoji(i).dblKankaku))      '文字間隔
                                    strWbuff.Append(" ")
                                    strWbuff.Append(CStr(.JwcTempData.SudtMoji(i).shtColor))        'カラー番号
                                    strWbuff.Append(vbCrLf)
                                Case Else                                                           '太さ指定
                                    strWbuff.Append("cn")                                           'ﾌｫﾝﾄ番号
                                    strWbuff.Append(.JwcTempData.SudtMoji(i).strType)               '文字タイプ
                                    strWbuff.Append(vbCrLf)
                            End Select
                        Else
                            ' With a forced colour, texts get an "lc" line instead of any cn line.
                            ' Font size and spacing are then not written for this text.
                            strWbuff.Append("lc")
                            strWbuff.Append(CStr(intLineColor))
                            strWbuff.Append(vbCrLf)
                        End If
                    End If

                    ' A text record is written as the attribute text, then start x/y, the rotated
                    ' vector x/y, and finally a single opening double quote followed by the
                    ' string, up to the end of the line.
                    strWbuff.Append(.JwcTempData.SudtMoji(i).strMojiZokusei)   '文字属性
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Xs))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Ys))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Xe))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Ye))
                    strWbuff.Append(" ")
                    ' Only an opening quote is written. The text runs to the end of the line, so a
                    ' quote inside strString is not escaped.
                    strWbuff.Append(""""c)
                    strWbuff.Append(.JwcTempData.SudtMoji(i).strString)         '文字列
                    strWbuff.Append(vbCrLf)
                Next
            End If

            ''点
            If UBound(.JwcTempData.Sudtten) <> 0 Then '点
                For i = 1 To UBound(.JwcTempData.Sudtten)
                    ' Point positions are translated and rotated like line end points. Points do
                    ' not read or update Col_No or strTypeN.
                    Xs = .JwcTempData.Sudtten(i).dblX1 + dbl_X + dblOffSetX
                    Ys = .JwcTempData.Sudtten(i).dblY1 + dbl_Y + dblOffSetY
                    Call MojiRotation(dbl_X, dbl_Y, Xs, Ys, dbl_Kakudo)

                    If strGLayerN <> StrConv(Hex(.JwcTempData.Sudtten(i).shtGLayer), vbLowerCase) Then
                        strGLayerN = StrConv(Hex(.JwcTempData.Sudtten(i).shtGLayer), vbLowerCase)
                        strWbuff.Append("lg")
                        strWbuff.Append(strGLayerN)                'ｸﾞﾙｰﾌﾟﾚｲﾔｰ
                        strWbuff.Append(vbCrLf)
                    End If
                    If strLayerN <> StrConv(Hex(.JwcTempData.Sudtten(i).shtLayer), vbLowerCase) Then
                        strLayerN = StrConv(Hex(.JwcTempData.Sudtten(i).shtLayer), vbLowerCase)
                        strWbuff.Append("ly")
                        strWbuff.Append(strLayerN)           'ﾚｲﾔｰ
                        strWbuff.Append(vbCrLf)
                    End If

                    ' pn is written for every point, because there is no cache for it. Points also
                    ' leave Col_No untouched, so a later text or dimension still compares against
                    ' the last line or text colour.
                    If intLineColor = 0 Then
                        strWbuff.Append("pn")
                        strWbuff.Append(CStr(.JwcTempData.Sudtten(i).shtPenColor))
                        strWbuff.Append(vbCrLf)
                    Else
                        strWbuff.Append("pn")
                        strWbuff.Append(CStr(intLineColor))
                        strWbuff.Append(vbCrLf)
                    End If
                    ' A sum outside -180 to 180 is brought back by 360: 170 + 30 = 200 becomes -160,
                    ' and -100 - 90 = -190 becomes 170.
                    ' KatamukiKaku is worked out for every point but written only when shtType is
                    ' not 0.
                    If .JwcTempData.Sudtten(i).dblKaitenKaku + dbl_Kakudo > 180 Then
                        KatamukiKaku = -180 + (.JwcTempData.Sudtten(i).dblKaitenKaku + dbl_Kakudo - 180)
                    ElseIf .JwcTempData.Sudtten(i).dblKaitenKaku + dbl_Kakudo < -180 Then
                        KatamukiKaku = 180 + (.JwcTempData.Sudtten(i).dblKaitenKaku + dbl_Kakudo + 180)
                    Else
                        KatamukiKaku = (.JwcTempData.Sudtten(i).dblKaitenKaku + dbl_Kakudo)
                    End If
                    ' A point record is "pt x y". A point whose shtType is not 0 adds the scale
                    ' factor, the wrapped angle and shtType, giving five values after "pt".
                    strWbuff.Append("pt ")
                    strWbuff.Append(CStr(Xs))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Ys))
                    ' shtType 0 ends the record after the coordinates, so the angle computed above
                    ' is not used for that point.
                    Select Case .JwcTempData.Sudtten(i).shtType
                        Case 0
                            strWbuff.Append(vbCrLf)
                        Case Else
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(.JwcTempData.Sudtten(i).dblBairitsu))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(KatamukiKaku))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(.JwcTempData.Sudtten(i).shtType))
                            strWbuff.Append(vbCrLf)
                    End Select
                Next
            End If
            ''ソリッド
            If UBound(.JwcTempData.SudtSolid) <> 0 Then 'ソリッド
                For i = 1 To UBound(.JwcTempData.SudtSolid)
                    ' Solids share the group layer and layer caches. Their colour goes through the
                    ' lc10 line below and never updates Col_No.
                    If strGLayerN <> StrConv(Hex(.JwcTempData.SudtSolid(i).shtGLayer), vbLowerCase) Then
                        strGLayerN = StrConv(Hex(.JwcTempData.SudtSolid(i).shtGLayer), vbLowerCase)
                        strWbuff.Append("lg")
                        strWbuff.Append(strGLayerN)        'ｸﾞﾙｰﾌﾟﾚｲﾔｰ
                        strWbuff.Append(vbCrLf)
                    End If
                    If strLayerN <> StrConv(Hex(.JwcTempData.SudtSolid(i).shtLayer), vbLowerCase) Then
                        strLayerN = StrConv(Hex(.JwcTempData.SudtSolid(i).shtLayer), vbLowerCase)
                        strWbuff.Append("ly")
                        strWbuff.Append(strLayerN)   'ﾚｲﾔｰ
                        strWbuff.Append(vbCrLf)
                    End If
                    ' Each solid writes "lc10" followed by its own intPenColor on every element,
                    ' with no caching. intLineColor does not replace this colour.
                    strWbuff.Append("lc10 ")
                    strWbuff.Append(CStr(.JwcTempData.SudtSolid(i).intPenColor))
                    strWbuff.Append(vbCrLf)
                    ' The first corner is always moved and rotated, whatever the solid kind.
                    Xs = .JwcTempData.SudtSolid(i).dblX1 + dbl_X + dblOffSetX
                    Ys = .JwcTempData.SudtSolid(i).dblY1 + dbl_Y + dblOffSetY
                    Call MojiRotation(dbl_X, dbl_Y, Xs, Ys, dbl_Kakudo)

                    ' The second corner is transformed only for sl2, sl3 and sl4. For other kinds,
                    ' Xe/Ye keep values from an earlier element but are not written.
                    Select Case .JwcTempData.SudtSolid(i).strSolidType
                        Case "sl2", "sl3", "sl4"
                            Xe = .JwcTempData.SudtSolid(i).dblX2 + dbl_X + dblOffSetX
                            Ye = .JwcTempData.SudtSolid(i).dblY2 + dbl_Y + dblOffSetY
                            Call MojiRotation(dbl_X, dbl_Y, Xe, Ye, dbl_Kakudo)
                    End Select
                    Select Case .JwcTempData.SudtSolid(i).strSolidType
                        Case "sl2"
                            ' An sl2 solid writes two points, giving four numbers after "sl".
                            strWbuff.Append("sl ") 'ソリッド
                            strWbuff.Append(CStr(Xs))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Ys))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Xe))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Ye))
                            strWbuff.Append(vbCrLf)
                        Case "sl3"
                            strWbuff.Append("sl ") 'ソリッド
                            strWbuff.Append(CStr(Xs))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Ys))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Xe))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Ye))

                            ' The third corner is transformed only inside this case, and sl3
                            ' writes three points, giving six numbers.
                            Xd1 = .JwcTempData.SudtSolid(i).dblX3 + dbl_X + dblOffSetX
                            Yd1 = .JwcTempData.SudtSolid(i).dblY3 + dbl_Y + dblOffSetY
                            Call MojiRotation(dbl_X, dbl_Y, Xd1, Yd1, dbl_Kakudo)

                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Xd1))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Yd1))
                            strWbuff.Append(vbCrLf)
                        Case "sl4"
                            strWbuff.Append("sl ") 'ソリッド
                            strWbuff.Append(CStr(Xs))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Ys))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Xe))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Ye))

                            ' sl4 transforms and writes both the third and fourth corners, giving
                            ' eight numbers after "sl".
                            Xd1 = .JwcTempData.SudtSolid(i).dblX3 + dbl_X + dblOffSetX
                            Yd1 = .JwcTempData.SudtSolid(i).dblY3 + dbl_Y + dblOffSetY
                            Call MojiRotation(dbl_X, dbl_Y, Xd1, Yd1, dbl_Kakudo)
                            Xd2 = .JwcTempData.SudtSolid(i).dblX4 + dbl_X + dblOffSetX
                            Yd2 = .JwcTempData.SudtSolid(i).dblY4 + dbl_Y + dblOffSetY
                            Call MojiRotation(dbl_X, dbl_Y, Xd2, Yd2, dbl_Kakudo)

                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Xd1))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Yd1))

                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Xd2))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Yd2))
                            strWbuff.Append(vbCrLf)
                        Case "sc", "se", "so", "sg"
                            ' For sc, se, so and sg, only the first point is translated and
                            ' rotated. The remaining six values are written exactly as stored. Any
                            ' strSolidType not listed here writes its lg, ly and lc10 lines but no
                            ' shape record.
                            strWbuff.Append(.JwcTempData.SudtSolid(i).strSolidType) 'ソリッド
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Xs))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(Ys))
                            strWbuff.Append(" ")

                            strWbuff.Append(CStr(.JwcTempData.SudtSolid(i).dblX2))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(.JwcTempData.SudtSolid(i).dblY2))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(.JwcTempData.SudtSolid(i).dblX3))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(.JwcTempData.SudtSolid(i).dblY3))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(.JwcTempData.SudtSolid(i).dblX4))
                            strWbuff.Append(" ")
                            strWbuff.Append(CStr(.JwcTempData.SudtSolid(i).dblY4))
                            strWbuff.Append(vbCrLf)
                    End Select
                Next
            End If

            ''寸法
            If UBound(.JwcTempData.SudtSunpou) <> 0 Then '寸法
                ' Each dimension is one line part followed by one text part. It is written as
                ' "msg", then the line, then the text record, and closed with "#".
                For i = 1 To UBound(.JwcTempData.SudtSunpou)
                    '寸法の線部分
                    Xs = .JwcTempData.SudtSunpou(i).SudtSen.dblX1 + dbl_X + dblOffSetX
                    Ys = .JwcTempData.SudtSunpou(i).SudtSen.dblY1 + dbl_Y + dblOffSetY
                    Xe = .JwcTempData.SudtSunpou(i).SudtSen.dblX2 + dbl_X + dblOffSetX
                    Ye = .JwcTempData.SudtSunpou(i).SudtSen.dblY2 + dbl_Y + dblOffSetY
                    Call MojiRotation(dbl_X, dbl_Y, Xs, Ys, dbl_Kakudo)
                    Call MojiRotation(dbl_X, dbl_Y, Xe, Ye, dbl_Kakudo)
                    ' The dimension line updates the shared layer, colour and type caches in the
                    ' same way as a plain line. The following text part relies on the lg and ly
                    ' settings chosen here.
                    If strGLayerN <> StrConv(Hex(.JwcTempData.SudtSunpou(i).SudtSen.shtGLayer), vbLowerCase) Then
                        strGLayerN = StrConv(Hex(.JwcTempData.SudtSunpou(i).SudtSen.shtGLayer), vbLowerCase)
                        strWbuff.Append("lg")
                        strWbuff.Append(strGLayerN)                        'ｸﾞﾙｰﾌﾟﾚｲﾔｰ
                        strWbuff.Append(vbCrLf)
                    End If
                    If strLayerN <> StrConv(Hex(.JwcTempData.SudtSunpou(i).SudtSen.shtLayer), vbLowerCase) Then
                        strLayerN = StrConv(Hex(.JwcTempData.SudtSunpou(i).SudtSen.shtLayer), vbLowerCase)
                        strWbuff.Append("ly")
                        strWbuff.Append(strLayerN)                   'ﾚｲﾔｰ
                        strWbuff.Append(vbCrLf)
                    End If
                    If Col_No <> CStr(.JwcTempData.SudtSunpou(i).SudtSen.shtPenColor) Then
                        Col_No = .JwcTempData.SudtSunpou(i).SudtSen.shtPenColor
                        If intLineColor = 0 Then
                            strWbuff.Append("lc")
                            strWbuff.Append(Col_No)
                            strWbuff.Append(vbCrLf)
                        Else
                            strWbuff.Append("lc")
                            strWbuff.Append(CStr(intLineColor))
                            strWbuff.Append(vbCrLf)
                        End If
                    End If
                    If strTypeN <> CStr(.JwcTempData.SudtSunpou(i).SudtSen.shtType) Then
                        strTypeN = .JwcTempData.SudtSunpou(i).SudtSen.shtType
                        If intLineType > 0 Then
                            strWbuff.Append("lt")
                            strWbuff.Append(CStr(intLineType))
                            strWbuff.Append(vbCrLf)
                        Else
                            strWbuff.Append("lt")
                            strWbuff.Append(strTypeN)
                            strWbuff.Append(vbCrLf)
                        End If
                    End If

                    ' "msg" goes on its own line before the dimension line. The line itself then
                    ' uses the same leading-space, four-number form as a plain line.
                    strWbuff.Append("msg")
                    strWbuff.Append(vbCrLf)
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Xs))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Ys))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Xe))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Ye))
                    strWbuff.Append(vbCrLf)

                    '寸法の文字部分
                    Xs = .JwcTempData.SudtSunpou(i).SudtMoji.dblX1 + dbl_X + dblOffSetX
                    ' The dimension text start point is translated and rotated like a plain text
                    ' start point.
                    Ys = .JwcTempData.SudtSunpou(i).SudtMoji.dblY1 + dbl_Y + dblOffSetY
                    Call MojiRotation(dbl_X, dbl_Y, Xs, Ys, dbl_Kakudo)

                    ' The dimension text vector is rotated about the origin and not translated,
                    ' the same as for plain texts.
                    Xe = .JwcTempData.SudtSunpou(i).SudtMoji.dbl_LX
                    Ye = .JwcTempData.SudtSunpou(i).SudtMoji.dbl_LY
                    Call MojiRotation(0, 0, Xe, Ye, dbl_Kakudo)

                    ' The dimension text does not check group layer or layer, and it compares its
                    ' colour with Col_No, which the dimension line just set. When the two colour
                    ' numbers are equal, no cn line is written for the text.
                    If Col_No <> CStr(.JwcTempData.SudtSunpou(i).SudtMoji.shtColor) Then
                        Col_No = .JwcTempData.SudtSunpou(i).SudtMoji.shtColor
                        If intLineColor = 0 Then
                            Select Case .JwcTempData.SudtSunpou(i).SudtMoji.strType
                                Case 0                                                             '自動
                                    strWbuff.Append("cn0 ")                                        'ﾌｫﾝﾄ番号
                                    strWbuff.Append(CStr(.JwcTempData.SudtSunpou(i).SudtMoji.dblWide))   '文字横幅
                                    strWbuff.Append(" ")
                                    strWbuff.Append(CStr(.JwcTempData.SudtSunpou(i).SudtMoji.dblHight))  '文字高さ
                                    strWbuff.Append(" ")
                                    strWbuff.Append(CStr(.JwcTempData.SudtSunpou(i).SudtMoji.dblKankaku))  '文字間隔
                                    strWbuff.Append(" ")
                                    strWbuff.Append(CStr(.JwcTempData.SudtSunpou(i).SudtMoji.shtColor))  'カラー番号
                                    strWbuff.Append(vbCrLf)
                                Case Else                                                          '太さ指定
                                    strWbuff.Append("cn")                                          'ﾌｫﾝﾄ番号
                                    strWbuff.Append(.JwcTempData.SudtSunpou(i).SudtMoji.strType)   '文字タイプ
                                    strWbuff.Append(vbCrLf)
                            End Select
                        Else
                            strWbuff.Append("lc")
                            strWbuff.Append(CStr(intLineColor))
                            strWbuff.Append(vbCrLf)
                        End If
                    End If

                    ' The text record uses the same form as plain texts: attribute, start point,
                    ' vector, then an opening quote and the string.
                    strWbuff.Append(.JwcTempData.SudtSunpou(i).SudtMoji.strMojiZokusei)   '文字属性
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Xs))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Ys))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Xe))
                    strWbuff.Append(" ")
                    strWbuff.Append(CStr(Ye))
                    strWbuff.Append(" ")
                    strWbuff.Append(""""c)
                    strWbuff.Append(.JwcTempData.SudtSunpou(i).SudtMoji.strString)         '文字列
                    strWbuff.Append(vbCrLf)
                    ' A "#" line closes each dimension, after its text record. It is written once
                    ' for every dimension in the loop.
                    strWbuff.Append("#")
                    strWbuff.Append(vbCrLf)

                Next
            End If
        End With
    End Sub


End Class
