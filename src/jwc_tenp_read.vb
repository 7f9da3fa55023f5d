Option Strict Off
Option Explicit On

'-------------------------------------------------------------------------------
'   ホストの要素ファイル（jwc_temp.txt, Czukei.dat）読込クラス
'   各要素配列は添字 0 を使わず、1 ～ UBound に要素を持つ（要素なしは ReDim x(0)）
'-------------------------------------------------------------------------------
Public Class jwc_tenp_read

    '文字種 1～10 の文字幅、文字間隔
    Public Structure P_Header
        ''' <summary>
        ''' Indexes 1 to 10 hold the words of the "hcw" and "hcd" lines as read, without parsing
        ''' them. Index 0 is never written.
        ''' </summary>
        Public strHcw() As String
        Public strHcd() As String
    End Structure

    '線
    Public Structure P_Sen
        ''' <summary>
        ''' The four attribute fields are copied from the current attribute state at the moment the
        ''' line is read, not from the line itself.
        ''' </summary>
        Public shtGLayer As Short
        Public shtLayer As Short
        Public shtPenColor As Short
        Public shtType As Short
        ''' <summary>
        ''' These are the start and end points, parsed with Val, so a word that is not a number
        ''' reads as 0 instead of failing.
        ''' </summary>
        Public dblX1 As Double
        Public dblY1 As Double
        Public dblX2 As Double
        Public dblY2 As Double
    End Structure

    '円、円弧（角度は度のまま）
    Public Structure P_Enko
        Public shtGLayer As Short
        Public shtLayer As Short
        Public shtPenColor As Short
        Public shtType As Short
        Public dblX1 As Double
        Public dblY1 As Double
        Public dblHankei As Double
        ''' <summary>
        ''' These are filled only from a "ci" line with eight or more words. A full circle leaves
        ''' both angles 0, with dblHenpei 1 and dblKatamuki 0.
        ''' </summary>
        Public dblS_kaku As Double
        Public dblE_kaku As Double
        Public dblHenpei As Double
        Public dblKatamuki As Double
        ''' <summary>
        ''' This is 1 when the "ci" line gave only centre and radius (a full circle) and 0 when the
        ''' arc form with angles was given.
        ''' </summary>
        Public bytZenenFlag As Byte
    End Structure

    '文字
    Public Structure P_Moji
        Public shtGLayer As Short
        Public shtLayer As Short
        Public shtColor As Short
        ''' <summary>
        ''' strMojiZokusei keeps the command word that produced the text (ch, cv, cs and so on).
        ''' strType keeps the text kind number as a string, which is "1" until a "cn" line changes
        ''' it.
        ''' </summary>
        Public strMojiZokusei As String
        Public strType As String
        ''' <summary>
        ''' Width, height and spacing are set only by a "cn0" line that carries four values. A later
        ''' cn1 to cn10 changes only shtColor, so these stay as the last cn0 left them.
        ''' </summary>
        Public dblWide As Double
        Public dblHight As Double
        Public dblKankaku As Double
        Public dblX1 As Double
        Public dblY1 As Double
        ''' <summary>
        ''' This is the text direction vector, taken from words 3 and 4 of the text line.
        ''' </summary>
        Public dbl_LX As Double
        Public dbl_LY As Double
        ''' <summary>
        ''' This is everything after the first double quote of the raw line, so spaces inside the
        ''' text survive the split. With no quote, InStr gives 0 and Mid returns the whole line.
        ''' </summary>
        Public strString As String
    End Structure

    '点
    Public Structure P_Ten
        Public shtGLayer As Short
        Public shtLayer As Short
        ''' <summary>
        ''' For points this colour comes from the "pn" state, not from "lc" as for lines and
        ''' circles.
        ''' </summary>
        Public shtPenColor As Short
        Public shtType As Short
        Public dblX1 As Double
        Public dblY1 As Double
        ''' <summary>
        ''' The scale and the rotation are read only from a "pt" line of six or more words.
        ''' Otherwise they stay 0 and shtType is 0.
        ''' </summary>
        Public dblBairitsu As Double
        Public dblKaitenKaku As Double
    End Structure

    'ソリッド
    Public Structure P_Solid
        Public shtGLayer As Short
        Public shtLayer As Short
        ''' <summary>
        ''' This is set from the second word of an "lc10" line, which is separate from the pen
        ''' colour used by the other elements.
        ''' </summary>
        Public intPenColor As Integer
        ''' <summary>
        ''' This holds the command word, or for "sl" the pair count appended to it. For example, "sl
        ''' 0 0 10 0 10 10" has 7 words, (7-1)\2 = 3, so the type is "sl3".
        ''' </summary>
        Public strSolidType As String
        ''' <summary>
        ''' These are up to four corner points. Corners not given stay 0, and numbers after the
        ''' eighth are ignored.
        ''' </summary>
        Public dblX1 As Double
        Public dblY1 As Double
        Public dblX2 As Double
        Public dblY2 As Double
        Public dblX3 As Double
        Public dblY3 As Double
        Public dblX4 As Double
        Public dblY4 As Double
    End Structure

    '寸法（線と文字）
    Public Structure P_Sunpou
        ''' <summary>
        ''' A dimension pairs one line and one text. They are filled in that order by the intSunpou
        ''' state while reading.
        ''' </summary>
        Public SudtSen As P_Sen
        Public SudtMoji As P_Moji
    End Structure

    ''' <summary>
    ''' Every array keeps element 0 empty, so UBound is the element count and 0 means none.
    ''' </summary>
    Public Structure P_JwcTemp
        Public SudtHeader As P_Header
        Public SudtSen() As P_Sen
        Public SudtEnko() As P_Enko
        Public SudtMoji() As P_Moji
        Public Sudtten() As P_Ten
        Public SudtSolid() As P_Solid
        Public SudtSunpou() As P_Sunpou
    End Structure

    ''' <summary>
    ''' This is rebuilt from scratch on each Jwc_Temp_Get call. Anything read before is discarded.
    ''' </summary>
    Public JwcTempData As P_JwcTemp

    '-------------------------------------------------------------------------------
    '   機能        : 要素ファイルを読み込み JwcTempData に格納する
    '   引数        : strFile 読み込むファイル, intMode 0 = 全要素
    '   戻り値      : 読み込めなければ False
    '-------------------------------------------------------------------------------
    Public Function Jwc_Temp_Get(ByVal strFile As String, ByVal intMode As Integer) As Boolean
        Dim intFileNo As Integer = FreeFile()
        Dim strLine As String
        Dim strWord() As String
        Dim strCmd As String
        Dim intK As Integer
        ' This is local, used only to resolve the colour of a later "cn1" to "cn10" line, so an
        ' "hcc" line must come before the "cn" lines that rely on it.
        Dim strHcc(10) As String        '文字種 1～10 の色
        ' "msg" sets 1 and the next space-led line fills the dimension and sets 2. Text lines then
        ' go into that dimension until "#" resets the state to 0.
        Dim intSunpou As Integer = 0    '0:寸法外 1:寸法の線待ち 2:寸法の文字待ち

        '現在の属性
        Dim shtGLayer As Short = 0
        ' The current attributes apply to every later element until another attribute line changes
        ' them. All of them start at 0.
        Dim shtLayer As Short = 0
        Dim shtPenColor As Short = 0
        Dim shtType As Short = 0
        Dim shtPointColor As Short = 0
        Dim intSolidColor As Integer = 0
        Dim udtMojiShu As P_Moji = Nothing
        ' The text kind defaults to "1" when no "cn" line appears before the first text.
        udtMojiShu.strType = "1"

        With JwcTempData
            ' The arrays are reset before the file is opened. A file that cannot be opened
            ' therefore leaves JwcTempData empty rather than holding the previous read.
            ReDim .SudtHeader.strHcw(10)
            ReDim .SudtHeader.strHcd(10)
            ReDim .SudtSen(0)
            ReDim .SudtEnko(0)
            ReDim .SudtMoji(0)
            ReDim .Sudtten(0)
            ReDim .SudtSolid(0)
            ReDim .SudtSunpou(0)
        End With

        Try
            ' The file is opened read-only and shared. A missing file raises inside the Try and
            ' the function returns False.
            FileOpen(intFileNo, strFile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            Do Until EOF(intFileNo)
                strLine = LineInput(intFileNo)
                ' Empty entries are removed, so runs of spaces between numbers do no harm, and a
                ' blank line is skipped below.
                strWord = strLine.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If strWord.Length = 0 Then Continue Do
                strCmd = strWord(0)

                ' A line that starts with a space is a plain line element with no command word, so
                ' strWord(0) is already X1: " 0 0 20 20" gives (0,0)-(20,20). Lines with fewer
                ' than four numbers are skipped.
                If strLine.StartsWith(" ") Then
                    '線（寸法の中では寸法線）
                    If strWord.Length < 4 Then Continue Do
                    Dim udtSen As P_Sen = Nothing
                    udtSen.shtGLayer = shtGLayer
                    udtSen.shtLayer = shtLayer
                    udtSen.shtPenColor = shtPenColor
                    udtSen.shtType = shtType
                    udtSen.dblX1 = Val(strWord(0))
                    udtSen.dblY1 = Val(strWord(1))
                    udtSen.dblX2 = Val(strWord(2))
                    udtSen.dblY2 = Val(strWord(3))
                    If intSunpou = 1 Then
                        ' While a dimension is waiting for its line, the line goes into the newest
                        ' dimension instead of the line list.
                        JwcTempData.SudtSunpou(UBound(JwcTempData.SudtSunpou)).SudtSen = udtSen
                        intSunpou = 2
                    Else
                        ' Each element grows its array by one, keeping the earlier elements and
                        ' slot 0 empty.
                        ReDim Preserve JwcTempData.SudtSen(UBound(JwcTempData.SudtSen) + 1)
                        JwcTempData.SudtSen(UBound(JwcTempData.SudtSen)) = udtSen
                    End If
                    Continue Do
                End If

                Select Case strCmd
                    Case "#"
                        '寸法の終わり
                        intSunpou = 0

                    Case "hcw", "hcd", "hcc"
                        ' Math.Min caps the loop at ten words. For example, "hcw 2 4" sets only
                        ' kinds 1 and 2 and leaves the rest as they were.
                        For intK = 1 To Math.Min(10, strWord.Length - 1)
                            Select Case strCmd
                                Case "hcw" : JwcTempData.SudtHeader.strHcw(intK) = strWord(intK)
                                Case "hcd" : JwcTempData.SudtHeader.strHcd(intK) = strWord(intK)
                                Case "hcc" : strHcc(intK) = strWord(intK)
                            End Select
                        Next

                    Case "msg"
                        ' This appends an empty dimension that the next line and text fill in.
                        ReDim Preserve JwcTempData.SudtSunpou(UBound(JwcTempData.SudtSunpou) + 1)
                        intSunpou = 1

                    Case "ci"
                        ' "ci x y r" is the shortest accepted form.
                        If strWord.Length < 4 Then Continue Do
                        Dim udtEnko As P_Enko = Nothing
                        udtEnko.shtGLayer = shtGLayer
                        udtEnko.shtLayer = shtLayer
                        udtEnko.shtPenColor = shtPenColor
                        udtEnko.shtType = shtType
                        udtEnko.dblX1 = Val(strWord(1))
                        udtEnko.dblY1 = Val(strWord(2))
                        udtEnko.dblHankei = Val(strWord(3))
                        ' Eight or more words give an arc with start and end angle, flatness and
                        ' tilt. A line of five to seven words is taken as a full circle and its
                        ' extra words are ignored.
                        If strWord.Length >= 8 Then
                            udtEnko.dblS_kaku = Val(strWord(4))
                            udtEnko.dblE_kaku = Val(strWord(5))
                            udtEnko.dblHenpei = Val(strWord(6))
                            udtEnko.dblKatamuki = Val(strWord(7))
                            udtEnko.bytZenenFlag = 0
                        Else
                            '全円（扁平率 1）
                            udtEnko.dblS_kaku = 0
                            udtEnko.dblE_kaku = 0
                            udtEnko.dblHenpei = 1
                            udtEnko.dblKatamuki = 0
                            udtEnko.bytZenenFlag = 1
                        End If
                        ReDim Preserve JwcTempData.SudtEnko(UBound(JwcTempData.SudtEnko) + 1)
                        JwcTempData.SudtEnko(UBound(JwcTempData.SudtEnko)) = udtEnko

                    Case "pt"
                        ' "pt x y" is the shortest accepted form.
                        If strWord.Length < 3 Then Continue Do
                        Dim udtTen As P_Ten = Nothing
                        udtTen.shtGLayer = shtGLayer
                        udtTen.shtLayer = shtLayer
                        udtTen.shtPenColor = shtPointColor
                        udtTen.dblX1 = Val(strWord(1))
                        udtTen.dblY1 = Val(strWord(2))
                        If strWord.Length >= 6 Then
                            udtTen.dblBairitsu = Val(strWord(3))
                            udtTen.dblKaitenKaku = Val(strWord(4))
                            udtTen.shtType = CShort(Val(strWord(5)))
                        Else
                            udtTen.shtType = 0
                        End If
                        ReDim Preserve JwcTempData.Sudtten(UBound(JwcTempData.Sudtten) + 1)
                        JwcTempData.Sudtten(UBound(JwcTempData.Sudtten)) = udtTen

                    Case "sl", "sc", "se", "so", "sg"
                        Dim udtSolid As P_Solid = Nothing
                        ' There are eight slots, for X1, Y1 through X4, Y4.
                        Dim dblP(7) As Double
                        udtSolid.shtGLayer = shtGLayer
                        udtSolid.shtLayer = shtLayer
                        udtSolid.intPenColor = intSolidColor
                        ' With fewer than eight numbers the remaining slots stay 0.
                        For intK = 1 To Math.Min(8, strWord.Length - 1)
                            dblP(intK - 1) = Val(strWord(intK))
                        Next
                        If strCmd = "sl" Then
                            udtSolid.strSolidType = "sl" & CStr((strWord.Length - 1) \ 2)
                        Else
                            udtSolid.strSolidType = strCmd
                        End If
                        udtSolid.dblX1 = dblP(0)
                        udtSolid.dblY1 = dblP(1)
                        udtSolid.dblX2 = dblP(2)
                        udtSolid.dblY2 = dblP(3)
                        udtSolid.dblX3 = dblP(4)
                        udtSolid.dblY3 = dblP(5)
                        udtSolid.dblX4 = dblP(6)
                        udtSolid.dblY4 = dblP(7)
                        ReDim Preserve JwcTempData.SudtSolid(UBound(JwcTempData.SudtSolid) + 1)
                        JwcTempData.SudtSolid(UBound(JwcTempData.SudtSolid)) = udtSolid

                    Case "ch", "cv", "cs", "cr", "co", "cp", "ct"
                        '文字: 始点、文字方向ベクトル、" の後ろが文字列
                        If strWord.Length < 5 Then Continue Do
                        ' P_Moji is a structure, so this copies the current text kind. Changing
                        ' udtMoji does not alter udtMojiShu.
                        Dim udtMoji As P_Moji = udtMojiShu
                        udtMoji.shtGLayer = shtGLayer
                        udtMoji.shtLayer = shtLayer
                        udtMoji.strMojiZokusei = strCmd
                        udtMoji.dblX1 = Val(strWord(1))
                        udtMoji.dblY1 = Val(strWord(2))
                        udtMoji.dbl_LX = Val(strWord(3))
                        udtMoji.dbl_LY = Val(strWord(4))
                        udtMoji.strString = Mid(strLine, InStr(strLine, """") + 1)
                        ' Only while a dimension has its line does the text go into it. In state 0
                        ' or 1 the text is kept as an ordinary text.
                        If intSunpou = 2 Then
                            JwcTempData.SudtSunpou(UBound(JwcTempData.SudtSunpou)).SudtMoji = udtMoji
                        Else
                            ReDim Preserve JwcTempData.SudtMoji(UBound(JwcTempData.SudtMoji) + 1)
                            JwcTempData.SudtMoji(UBound(JwcTempData.SudtMoji)) = udtMoji
                        End If

                    Case Else
                        '属性（lg ly は 16 進 1 桁、lc lt pn cn は番号）
                        Dim strNo As String = Mid(strCmd, 3)
                        Select Case Left(strCmd, 2)
                            Case "lg", "ly"
                                ' Only a single hex digit is accepted, so "lg10" or "lgZ" leave
                                ' the layer unchanged.
                                If strNo.Length = 1 AndAlso Uri.IsHexDigit(strNo(0)) Then
                                    If Left(strCmd, 2) = "lg" Then
                                        shtGLayer = Convert.ToInt16(strNo, 16)
                                    Else
                                        shtLayer = Convert.ToInt16(strNo, 16)
                                    End If
                                End If
                            Case "lc"
                                If Not IsNumeric(strNo) Then Continue Do
                                ' "lc10 n" sets the solid colour to n. Any other numeric "lc" sets
                                ' the pen colour: "lc3" gives 3.
                                If strNo = "10" AndAlso strWord.Length > 1 Then
                                    intSolidColor = CInt(Val(strWord(1)))
                                Else
                                    shtPenColor = CShort(Val(strNo))
                                End If
                            Case "lt"
                                If IsNumeric(strNo) Then shtType = CShort(Val(strNo))
                            Case "pn"
                                If IsNumeric(strNo) Then shtPointColor = CShort(Val(strNo))
                            Case "cn"
                                If Not IsNumeric(strNo) Then Continue Do
                                ' Going through CInt normalises the number, so "cn03" is stored as
                                ' "3" and the "0" test below matches "cn00" too.
                                udtMojiShu.strType = CStr(CInt(Val(strNo)))
                                If udtMojiShu.strType = "0" AndAlso strWord.Length >= 5 Then
                                    udtMojiShu.dblWide = Val(strWord(1))
                                    udtMojiShu.dblHight = Val(strWord(2))
                                    udtMojiShu.dblKankaku = Val(strWord(3))
                                    udtMojiShu.shtColor = CShort(Val(strWord(4)))
                                ElseIf Val(strNo) >= 1 AndAlso Val(strNo) <= 10 Then
                                    udtMojiShu.shtColor = CShort(Val(strHcc(CInt(Val(strNo)))))
                                End If
                        End Select
                End Select
            Loop
        Catch ex As Exception
            ' Any error while reading returns False, and the elements read before the error stay
            ' in JwcTempData.
            Return False
        Finally
            ' The file number is closed both after a normal read and after an error.
            FileClose(intFileNo)
        End Try

        Return True
    End Function

End Class
