' Runs the form's main job: on a Button1 click it calls DataCheck, gathers points from the loaded
' drawing elements, builds output text for those points in strWbuff, writes that text to temp.txt,
' saves the control settings and closes the form. Each point source is switched on by its own
' check box. Sources are line-line crossings, the line/arc and arc/arc pairs handed to
' Cross_Circle_Line and Cross_Circle_to_Circle, and end points of SudtSen, SudtEnko and SudtSunpou
' elements. Points go into the parallel lists dblCrossX and dblCrossY, and each enabled mark type
' then walks the whole list once. Element arrays are read from index 1, so index 0 never takes
' part.
Option Strict Off
Option Explicit On
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Dim CL As New jwc_tenp_read

    '範囲内複数図形
    Dim Czukei As New jwc_tenp_read

    'フォルダ名
    Dim strFoldName As String

    'ホストが書き出す要素ファイル名
    Dim strFileName As String = "jwc_temp.txt"

    'DATAバッファー
    Dim strWbuff As New StringBuilder

    '--------------------------
    '交点座標配列作成用
    Private dblCrossX As New ArrayList
    ''' <summary>
    ''' dblCrossX and dblCrossY are parallel lists: the X and Y of one point are always added
    ''' together, so index i in both lists is the same point. The mark loops depend on the two lists
    ''' staying the same length.
    ''' </summary>
    Private dblCrossY As New ArrayList

    'その他変数
    Private strErrorMessage(10) As String
    ''' <summary>
    ''' Index into strErrorMessage, which has slots 0 to 10. Button1_Click shows a message only when
    ''' this is 0 or more, so a negative value makes DataCheck fail with no message.
    ''' </summary>
    Private intErrorNo As Integer
    ''' <summary>
    ''' Chooses where temp.txt is written. True puts it under strFoldName; False uses the bare name,
    ''' which resolves against the current directory.
    ''' </summary>
    Private blnCheckState As Boolean        '17/OCT/2014

    '処理パラメーター
    Private lngPgCount As Long
    ''' <summary>
    ''' Counts only line-line crossings found in Button1_Click. It is not reset in that method, and
    ''' it decides which summary message is shown at the end.
    ''' </summary>
    Private lngCrossCount As Long
    ''' <summary>
    ''' Counts every end point added, with two per line and two per dimension element. Arc end
    ''' points add one each, and only when dblHenpei is 1.
    ''' </summary>
    Private lngTantenCount As Long

    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Its Maximum is set to the last point index, and each mark loop sets Value to the current
    ''' index. Every enabled mark type therefore runs the bar again from 0.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' When checked, every pair of SudtSen lines is tested for a crossing.
    ''' </summary>
    Friend WithEvents CheckBox35 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' When checked, both end points of every SudtSen line are added to the point list.
    ''' </summary>
    Friend WithEvents CheckBox41 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Its selection, plus 1, is written after "cc" before the TextJob output.
    ''' </summary>
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' When checked, each pair of SudtEnko elements is handed to Cross_Circle_to_Circle.
    ''' </summary>
    Friend WithEvents CheckBox36 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' When checked, each SudtSen line is paired with each SudtEnko element.
    ''' </summary>
    Friend WithEvents CheckBox34 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' When checked, end points of SudtEnko elements are added to the point list.
    ''' </summary>
    Friend WithEvents CheckBox43 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' When checked, TextBox9 and TextBox16 supply the X and Y offsets passed to
    ''' Element_Data_Set_2.
    ''' </summary>
    Friend WithEvents CheckBox45 As System.Windows.Forms.CheckBox

    '-------------------------------------------------------------------------------
    '   機能        : メイン処理
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        '   インデックス　(Long) 
        Dim lngI As Long
        ' Long indexes match the Long counters and the UBound results used as loop limits.
        Dim lngJ As Long

        'チェック()
        Dim msgbox_cnt As String
        Dim msg1 As String
        ' Holds the end-point part of the final summary message. It stays empty when no end points
        ' were added.
        Dim strDakenHantei As String : strDakenHantei = ""      '11/AUG/2011

        msg1 = ""
        msgbox_cnt = ""

        ' Declared with two slots, but the assignment from CircleEdgePoints replaces the array.
        ' The loop over it uses the returned array's own UBound.
        Dim udtEnkoEdge(1) As Point2
        ' Set when a SudtEnko element with dblHenpei other than 1 is met in any crossing or
        ' end-point step. It only adds a warning line to the final summary.
        Dim blnEnkoCross As Boolean : blnEnkoCross = False
        '入力チェック

        If Not (DataCheck()) Then
            ' A failed check stops the run before any point is gathered or any file is written,
            ' and the form stays open.
            If intErrorNo >= 0 Then MsgBox(strErrorMessage(intErrorNo), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Text)
            Exit Sub
        End If

        '-----------------------------------------
        '   処理１　任意線×任意線交点
        '-----------------------------------------
        With CL
            If CheckBox35.Checked = True Then
                ' An array with UBound 0 holds only the unused slot 0, so there are no lines to
                ' pair.
                If UBound(CL.JwcTempData.SudtSen) <> 0 Then
                    For lngI = 1 To UBound(.JwcTempData.SudtSen)
                        ' Starting the inner index at lngI + 1 tests each unordered pair once and
                        ' never a line against itself. For example, with three lines the calls are
                        ' (1,2), (1,3) and (2,3).
                        For lngJ = lngI + 1 To UBound(.JwcTempData.SudtSen)
                            Dim dblCrossPoint As JwwDataGlobal.Point
                            dblCrossPoint = JwwDataModify.GetCrossPoint(.JwcTempData.SudtSen(lngI).dblX1, .JwcTempData.SudtSen(lngI).dblY1, .JwcTempData.SudtSen(lngI).dblX2, .JwcTempData.SudtSen(lngI).dblY2, .JwcTempData.SudtSen(lngJ).dblX1, .JwcTempData.SudtSen(lngJ).dblY1, .JwcTempData.SudtSen(lngJ).dblX2, .JwcTempData.SudtSen(lngJ).dblY2)
                            ' Only a result whose shtInfomation is 4 is kept as a crossing. Every
                            ' other value is dropped without being counted.
                            If dblCrossPoint.shtInfomation = 4 Then
                                dblCrossX.Add(dblCrossPoint.dblX)
                                dblCrossY.Add(dblCrossPoint.dblY)
                                lngCrossCount += 1
                            End If
                        Next
                    Next
                End If
            End If
        End With

        '-----------------------------------------
        '   処理１ｂ　任意線×楕円・楕円弧交点
        '-----------------------------------------
        With CL
            ' The conversion runs whenever any step that reads SudtEnko is enabled.
            If CheckBox34.Checked = True OrElse CheckBox36.Checked = True OrElse CheckBox43.Checked = True Then

                'Circle　用データ作成
                For lngI = 1 To UBound(.JwcTempData.SudtEnko)
                    ' Each element is replaced in place by ChangeGtoUdt_Circle's result. This runs
                    ' before the crossing and end-point steps below, so they all read the
                    ' converted elements.
                    .JwcTempData.SudtEnko(lngI) = (ChangeGtoUdt_Circle(.JwcTempData.SudtEnko(lngI)))
                Next

            End If
        End With


        With CL
            ' Runs only when both arrays hold elements past slot 0. CBool turns a nonzero UBound
            ' into True. Plain And evaluates both sides.
            If CheckBox34.Checked = True AndAlso ((UBound(.JwcTempData.SudtSen) <> 0) And CBool(UBound(.JwcTempData.SudtEnko))) Then
                For lngI = 1 To UBound(.JwcTempData.SudtSen)
                    For lngJ = 1 To UBound(.JwcTempData.SudtEnko)
                        ' Only circles and arcs (dblHenpei 1) go to the line crossing. Ellipses
                        ' just set blnEnkoCross, which adds the warning to the final message.
                        If .JwcTempData.SudtEnko(lngJ).dblHenpei = 1.0# Then
                            Cross_Circle_Line(.JwcTempData.SudtEnko(lngJ), .JwcTempData.SudtSen(lngI))
                        Else
                            blnEnkoCross = True
                        End If
                    Next
                Next
            End If
        End With

        '-----------------------------------------
        '   処理１ｃ　楕円・楕円弧交点作成処理
        '-----------------------------------------

        With CL
            If CheckBox36.Checked = True Then
                For lngI = 1 To UBound(.JwcTempData.SudtEnko)
                    ' Same pairing scheme as the line-line step: each unordered pair is seen once,
                    ' and no element is paired with itself.
                    For lngJ = lngI + 1 To UBound(.JwcTempData.SudtEnko)
                        ' Both elements of each pair must have dblHenpei 1; any other value sets
                        ' blnEnkoCross instead.
                        If .JwcTempData.SudtEnko(lngI).dblHenpei = 1.0# AndAlso .JwcTempData.SudtEnko(lngJ).dblHenpei = 1.0# Then
                            Cross_Circle_to_Circle(.JwcTempData.SudtEnko(lngI), .JwcTempData.SudtEnko(lngJ))
                        Else
                            blnEnkoCross = True
                        End If
                    Next
                Next
            End If
        End With

        '-----------------------------------------
        '   処理2　全任意線データ端点データ作成処理
        '-----------------------------------------

        Dim intZ As Integer
        With CL
            ' End points are appended after any crossings, so crossings come first in the point
            ' list.
            If CheckBox41.Checked = True Then
                For lngI = 1 To UBound(.JwcTempData.SudtSen)
                    dblCrossX.Add(.JwcTempData.SudtSen(lngI).dblX1)
                    dblCrossY.Add(.JwcTempData.SudtSen(lngI).dblY1)
                    lngTantenCount += 1
                    dblCrossX.Add(.JwcTempData.SudtSen(lngI).dblX2)
                    dblCrossY.Add(.JwcTempData.SudtSen(lngI).dblY2)
                    lngTantenCount += 1
                Next
            End If

            '-----------------------------------------
            '   処理3　全楕円・楕円弧端点データ作成
            '-----------------------------------------

            '楕円・楕円弧の外周線分クラス

            If CheckBox43.Checked = True Then
                For lngI = 1 To UBound(.JwcTempData.SudtEnko)
                    ' Elements whose bytZenenFlag is 1 are skipped and contribute no end points.
                    If .JwcTempData.SudtEnko(lngI).bytZenenFlag <> 1 Then
                        udtEnkoEdge = CircleEdgePoints(.JwcTempData.SudtEnko(lngI))
                        For intZ = 0 To UBound(udtEnkoEdge)
                            ' Checked for each returned point. An element with dblHenpei other
                            ' than 1 therefore adds nothing and sets the warning flag once per
                            ' point.
                            If .JwcTempData.SudtEnko(lngI).dblHenpei = 1.0# Then
                                dblCrossX.Add(udtEnkoEdge(intZ).dblX)
                                dblCrossY.Add(udtEnkoEdge(intZ).dblY)
                                lngTantenCount += 1
                            Else
                                blnEnkoCross = True
                            End If
                        Next
                    End If
                Next
            End If

            '-----------------------------------------
            '   処理4　全寸法線データ端点データ作成
            '-----------------------------------------


            If CheckBox47.Checked = True Then
                ' Reads the SudtSen member of each SudtSunpou element and adds both of its ends as
                ' two end points.
                For lngI = 1 To UBound(.JwcTempData.SudtSunpou)            '寸法線
                    dblCrossX.Add(.JwcTempData.SudtSunpou(lngI).SudtSen.dblX1)
                    dblCrossY.Add(.JwcTempData.SudtSunpou(lngI).SudtSen.dblY1)
                    lngTantenCount += 1
                    dblCrossX.Add(.JwcTempData.SudtSunpou(lngI).SudtSen.dblX2)
                    dblCrossY.Add(.JwcTempData.SudtSunpou(lngI).SudtSen.dblY2)
                    lngTantenCount += 1
                Next
            End If
        End With

        Dim intLineColor As Integer
        Dim dblKaitenKaku As Double
        Dim dblX As Double
        Dim dblY As Double


        ' strWbuff collects all output text. Each mark section below first appends its optional
        ' header lines and then calls its per-point routine for every gathered point.
        With strWbuff
            'プログレスバーに値をセット
            If dblCrossX.Count <> 0 Then

                ' Maximum is the last index, so with 5 points it is 4, matching the largest Value
                ' set in the loops.
                ProgressBar1.Maximum = dblCrossX.Count - 1
                '-----------------------------------------
                '   処理６　任意点マーク　
                '-----------------------------------------

                If CheckBox1.Checked = True Then
                    If ComboBox1.SelectedIndex <> -1 Then
                        .Append("lc")
                        ' The combo index is 0-based and the written value is 1-based. Selecting
                        ' the first entry writes "lc1" on its own line.
                        .Append(CStr(ComboBox1.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If
                    If ComboBox10.SelectedIndex <> -1 Then
                        .Append("lt")
                        .Append(CStr(ComboBox10.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If


                    For lngI = 0 To dblCrossX.Count - 1
                        ' The list items are Objects. Option Strict Off lets them be passed to
                        ' LineJob without an explicit conversion.
                        LineJob(dblCrossX(lngI), dblCrossY(lngI))
                        lngPgCount += 1
                        ProgressBar1.Value = CInt(lngI)
                    Next
                End If

                '-----------------------------------------
                '   処理６　任意点マーク　
                '-----------------------------------------

                If CheckBox2.Checked = True Then
                    If ComboBox2.SelectedIndex <> -1 Then
                        .Append("lc")
                        .Append(CStr(ComboBox2.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If
                    If ComboBox11.SelectedIndex <> -1 Then
                        .Append("lt")
                        .Append(CStr(ComboBox11.SelectedIndex + 1) & vbNewLine)
                    End If
                    For lngI = 0 To dblCrossX.Count - 1
                        ' Same pattern as the section above, with ComboBox2 and ComboBox11
                        ' supplying the header values.
                        BatsuJob(dblCrossX(lngI), dblCrossY(lngI))
                        lngPgCount += 1
                        ProgressBar1.Value = CInt(lngI)
                    Next

                End If

                '-----------------------------------------
                '   処理６　任意点マーク　
                '-----------------------------------------

                If CheckBox3.Checked = True Then
                    If ComboBox3.SelectedIndex <> -1 Then
                        .Append("lc")
                        .Append(CStr(ComboBox3.SelectedIndex + 1) & vbNewLine)
                    End If
                    If ComboBox12.SelectedIndex <> -1 Then
                        .Append("lt")
                        .Append(CStr(ComboBox12.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If
                    For lngI = 0 To dblCrossX.Count - 1
                        ' Same pattern, with ComboBox3 and ComboBox12 supplying the header values.
                        TriangleJob(dblCrossX(lngI), dblCrossY(lngI))
                        lngPgCount += 1
                        ProgressBar1.Value = CInt(lngI)
                    Next
                End If

                '-----------------------------------------
                '   処理６　任意点マーク　
                '-----------------------------------------

                If CheckBox4.Checked = True Then
                    If ComboBox4.SelectedIndex <> -1 Then
                        .Append("lc")
                        .Append(CStr(ComboBox4.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If
                    If ComboBox13.SelectedIndex <> -1 Then
                        .Append("lt")
                        .Append(CStr(ComboBox13.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If
                    For lngI = 0 To dblCrossX.Count - 1
                        ' Same pattern, with ComboBox4 and ComboBox13 supplying the header values.
                        BoxJob(dblCrossX(lngI), dblCrossY(lngI))
                        lngPgCount += 1
                        ProgressBar1.Value = CInt(lngI)
                    Next
                End If

                '-----------------------------------------
                '   処理６　任意点マーク　
                '-----------------------------------------

                If CheckBox5.Checked = True Then
                    If ComboBox5.SelectedIndex <> -1 Then
                        .Append("lc")
                        .Append(CStr(ComboBox5.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If
                    If ComboBox14.SelectedIndex <> -1 Then
                        .Append("lt")
                        .Append(CStr(ComboBox14.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If
                    For lngI = 0 To dblCrossX.Count - 1
                        ' Same pattern, with ComboBox5 and ComboBox14 supplying the header values.
                        CircleJob(dblCrossX(lngI), dblCrossY(lngI))

                        lngPgCount += 1
                        ProgressBar1.Value = CInt(lngI)
                    Next
                End If

                '-----------------------------------------
                '   処理６　任意点マーク　
                '-----------------------------------------

                If CheckBox6.Checked = True Then
                    If ComboBox6.SelectedIndex <> -1 Then
                        ' This section and the next write only a "pn" header and no "lt" line.
                        .Append("pn")
                        .Append(CStr(ComboBox6.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If
                    For lngI = 0 To dblCrossX.Count - 1
                        PointMarkJob(dblCrossX(lngI), dblCrossY(lngI))
                        lngPgCount += 1
                        ProgressBar1.Value = CInt(lngI)
                    Next
                End If

                '-----------------------------------------
                '   処理６　任意点マーク　
                '-----------------------------------------

                If CheckBox7.Checked = True Then
                    If ComboBox7.SelectedIndex <> -1 Then
                        .Append("pn")
                        .Append(CStr(ComboBox7.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If
                    For lngI = 0 To dblCrossX.Count - 1
                        ' Same pattern as the PointMarkJob section, with ComboBox7 supplying the
                        ' header value.
                        PointJob(dblCrossX(lngI), dblCrossY(lngI))
                        lngPgCount += 1
                        ProgressBar1.Value = CInt(lngI)
                    Next

                    '-----------------------------------------
                    '   処理６　任意点マーク　
                    '-----------------------------------------

                End If
                If CheckBox8.Checked = True Then
                    If ComboBox8.SelectedIndex <> -1 Then
                        .Append("cn")
                        .Append(CStr(ComboBox8.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If
                    If ComboBox16.SelectedIndex <> -1 Then
                        .Append("cc")
                        .Append(CStr(ComboBox16.SelectedIndex + 1))
                        .Append(vbNewLine)
                    End If

                    For lngI = 0 To dblCrossX.Count - 1
                        ' The point's list index is passed as a third argument, so TextJob
                        ' receives each point's position in the list.
                        TextJob(dblCrossX(lngI), dblCrossY(lngI), lngI)
                        lngPgCount += 1
                        ProgressBar1.Value = CInt(lngI)
                    Next

                End If

                'Czukei_Elementデータ作成

                '---------------------------------------
                '---------------------------------------
                If CheckBox9.Checked = True Then
                    ' Czukei is loaded from Czukei.dat under strFoldName with argument 0. This
                    ' section runs only when at least one point was gathered.
                    If Czukei.Jwc_Temp_Get(strFoldName & "Czukei.dat", 0) = False Then
                        MsgBox("正常に【 Czukei.dat 】が" & "読込出来ません。" & vbCrLf & vbCrLf & _
                                "対象の任意図形が選択されていないか、" & _
                                "この範囲のファイル【 Czukei.dat 】" & "が作成されません。" & vbCrLf & vbCrLf & _
                                "このまま続けることができません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Text)
                        ' On a failed load the form closes before temp.txt is written and before
                        ' Save_Setting runs. Text already built up in strWbuff is never saved.
                        Me.Close()
                        Exit Sub
                    End If

                    Dim dblOffSetX As Double
                    Dim dblOffSetY As Double
                    Dim intLineType As Integer
                    If ComboBox9.SelectedIndex <> -1 Then
                        .Append("lc")
                        .Append(CStr(ComboBox9.SelectedIndex + 1))
                        .Append(vbNewLine)
                        ' If ComboBox9 has no selection, intLineColor stays 0. The same holds
                        ' for intLineType with ComboBox18.
                        intLineColor = ComboBox9.SelectedIndex + 1
                    End If
                    If ComboBox18.SelectedIndex <> -1 Then
                        .Append("lt")
                        .Append(CStr(ComboBox18.SelectedIndex + 1))
                        .Append(vbNewLine)
                        intLineType = ComboBox18.SelectedIndex + 1
                    End If
                    If CheckBox46.Checked = True Then
                        ' Val reads only a leading number and gives 0 for text that is not a
                        ' number, so bad input gives an angle of 0 rather than an error.
                        dblKaitenKaku = Val(TextBox18.Text)
                    Else
                        dblKaitenKaku = 0.0#
                    End If
                    '---------------------------------------------------------
                    '   指定倍率
                    If CheckBox45.Checked = True Then
                        ' When CheckBox45 is off, both offsets are 0.
                        dblOffSetX = Val(TextBox9.Text)
                        dblOffSetY = Val(TextBox16.Text)
                    Else
                        dblOffSetX = 0.0#
                        dblOffSetY = 0.0#
                    End If
                    For lngI = 0 To dblCrossX.Count - 1
                        ' CDbl turns each list item back into a Double before it is passed to
                        ' Element_Data_Set_2.
                        dblX = CDbl(dblCrossX(lngI))
                        dblY = CDbl(dblCrossY(lngI))

                        ' Called once per gathered point with the same angle, offsets, line type
                        ' and color each time. Only the point's position changes.
                        Call Element_Data_Set_2(Czukei, dblX, dblY, dblKaitenKaku, dblOffSetX, dblOffSetY, intLineType, intLineColor)

                        lngPgCount += 1
                        ProgressBar1.Value = CInt(lngI)
                    Next
                End If
            End If
        End With

        '-----------------------------------------
        '   tempファイルクリア
        '-----------------------------------------

        Dim intFileNo As Integer
        ' FreeFile returns a file number not in use, so the open below cannot clash with another
        ' open file.
        intFileNo = FreeFile()

        If blnCheckState = True Then             '17/OCT/2014    
            ' OpenMode.Output empties any existing file. The buffer is written even when no points
            ' were gathered, which leaves the file empty.
            FileOpen(intFileNo, strFoldName + "temp.txt", OpenMode.Output, OpenAccess.Default, OpenShare.LockWrite)     '17/OCT/2014    

        Else                                  '17/OCT/2014    
            FileOpen(intFileNo, "temp.txt", OpenMode.Output, OpenAccess.Default, OpenShare.LockWrite)     '17/OCT/2014      
        End If                                '17/OCT/2014  

        ' Print writes the buffer exactly as built, because every header line and routine output
        ' already carries its own line ends.
        Print(intFileNo, strWbuff.ToString)
        FileClose(intFileNo)

        '-------------------------------------
        '   終了処理
        '-------------------------------------

        If blnEnkoCross = True Then
            ' This warning line is placed ahead of the counts in the summary.
            msg1 = "選択された要素の中に楕円、楕円個が含まれています。" & vbCrLf & _
                   "これらの要素と、他の要素の交点計算を行いませんでした。" & vbCrLf
        Else
            msg1 = ""
        End If


        If lngCrossCount > 0 Then
            ' For example, 3 crossings give the text 【 3 】 の交点.
            msgbox_cnt = "【 " & lngCrossCount & " 】 の交点"
        Else
            msgbox_cnt = ""
        End If

        If lngTantenCount > 0 Then
            strDakenHantei = "【 " & lngTantenCount & " 】 の端点"
        Else
            strDakenHantei = ""
        End If


        ' The parts are joined directly. With 3 crossings and 4 end points both count texts appear
        ' one after the other, and an empty part simply drops out.
        If (lngTantenCount > 0 Or lngCrossCount > 0) Then
            MsgBox(msg1 & msgbox_cnt & strDakenHantei & " を処理しました。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Text)
        Else
            ' This branch is reached only when neither count is above 0.
            If lngCrossCount = 0 And lngTantenCount = 0 Then
                MsgBox("交点、端点はありませんでした。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Text)
            Else
                If lngCrossCount = 0 Then
                    MsgBox("交点はありませんでした。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Text)
                End If

                If lngTantenCount = 0 Then
                    MsgBox("端点はありませんでした。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Text)
                End If

            End If
        End If


        '-----------------------------------------
        '   コントロール状態セーブ
        '-----------------------------------------
        Save_Setting()

        'フォーム終了
        Me.Close()

    End Sub

    '-------------------------------------------------------------------------------
    '   機能        : 角度補正
    '
    '   変数        : dblKakudo,dblAddKakudo 角度と追加補正値
    '
    '   処理説明    : 角度補正実行
    '
    '-------------------------------------------------------------------------------
    Private Function KakudoHosei(ByVal dblKakudo As Double, ByVal dblAddKakudo As Double) As Double

        ' wnk holds the raw sum of the two angles in degrees.
        Dim wnk As Double
        wnk = dblKakudo + dblAddKakudo


        ' Folds the sum once by 360 degrees. For example, 170 + 30 = 200 gives -180 + 20 = -160,
        ' and -170 - 30 = -200 gives 180 - 20 = 160.
        If wnk > 180 Then
            KakudoHosei = -180 + (dblKakudo + dblAddKakudo - 180)
        ElseIf wnk < -180 Then
            KakudoHosei = 180 + (dblKakudo + dblAddKakudo + 180)
        Else
            ' Sums from -180 to 180, including both ends, are returned unchanged. A sum beyond
            ' ±540 is folded only once, so the result stays outside the range; for example 600
            ' gives 240.
            KakudoHosei = wnk
        End If

    End Function
End Class
