Imports Cross

' The rules of jwc_tenp_read: what each line of the host's format becomes.
Public Class ReaderTests

    ''' <summary>
    ''' Writes the lines to a temp file, reads it with Jwc_Temp_Get and expects success. The
    ''' result's arrays start at 1, so UBound gives the count of entries read.
    ''' </summary>
    Private Shared Function Read(ParamArray lines() As String) As jwc_tenp_read.P_JwcTemp
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllLines(file, lines)
        Dim reader As New jwc_tenp_read
        Assert.True(reader.Jwc_Temp_Get(file, 0))
        IO.File.Delete(file)
        Return reader.JwcTempData
    End Function

    <Fact>
    Public Sub EachKindOfElementLine()
        ' Only element lines make entries. A leading space marks a line, while the comment, header
        ' and file lines add nothing.
        Dim data = Read("#comment", "hq", "hk 0", "file=a.jww", "bz 1 2 3 4", "lw2",
                        " 1 2 3 4",
                        "ci 5 6 7", "ci 1 2 3 10 100 0.5 30",
                        "ch 1 2 3 4 ""a b ""c", "cv 5 6 0 7 ""v",
                        "pt 8 9", "pt 1 2 3 45 6",
                        "sl 0 0 1 0", "sl 0 0 1 0 1 1", "sl 0 0 1 0 1 1 0 1", "sc 1 2 3 4 5 6 7 8")

        Assert.Equal(1, UBound(data.SudtSen))
        Assert.Equal({1.0, 2, 3, 4}, {data.SudtSen(1).dblX1, data.SudtSen(1).dblY1, data.SudtSen(1).dblX2, data.SudtSen(1).dblY2})
        With data.SudtEnko(1)
            ' Three numbers give a full circle with flag 1.
            Assert.Equal({5.0, 6, 7, 1}, {.dblX1, .dblY1, .dblHankei, .bytZenenFlag})
        End With
        With data.SudtEnko(2)
            ' Seven numbers read as radius, start and end angle, ratio and tilt, with flag 0.
            Assert.Equal({3.0, 10, 100, 0.5, 30, 0}, {.dblHankei, .dblS_kaku, .dblE_kaku, .dblHenpei, .dblKatamuki, .bytZenenFlag})
        End With
        Assert.Equal({"ch", "cv"}, {data.SudtMoji(1).strMojiZokusei, data.SudtMoji(2).strMojiZokusei})
        ' The text runs from the first quote to the end of the line, keeping its spaces and any
        ' later quote.
        Assert.Equal({"a b ""c", "v"}, {data.SudtMoji(1).strString, data.SudtMoji(2).strString})
        Assert.Equal({5.0, 6, 0, 7}, {data.SudtMoji(2).dblX1, data.SudtMoji(2).dblY1, data.SudtMoji(2).dbl_LX, data.SudtMoji(2).dbl_LY})
        ' A pt with only a position has type 0. With five numbers, the third to fifth are scale,
        ' angle and type.
        Assert.Equal(0, data.Sudtten(1).shtType)
        With data.Sudtten(2)
            Assert.Equal({1.0, 2, 3, 45, 6}, {.dblX1, .dblY1, .dblBairitsu, .dblKaitenKaku, .shtType})
        End With
        ' An sl with 4, 6 or 8 numbers becomes sl2, sl3 or sl4, while sc keeps its own type and
        ' all eight values.
        Assert.Equal({"sl2", "sl3", "sl4", "sc"}, data.SudtSolid.Skip(1).Select(Function(s) s.strSolidType))
        With data.SudtSolid(4)
            Assert.Equal({1.0, 2, 3, 4, 5, 6, 7, 8}, {.dblX1, .dblY1, .dblX2, .dblY2, .dblX3, .dblY3, .dblX4, .dblY4})
        End With
        Assert.Equal(0, UBound(data.SudtSunpou))
    End Sub

    <Fact>
    Public Sub AttributesInForceWhenTheElementIsRead()
        Dim data = Read("hcw 1 2 3 4 5 6 7 8 9 10", "hcd 0 0.5 0 0 0 0 0 0 0 0", "hcc 1 6 1 1 1 1 1 1 1 1",
                        "lga", "lyf", "lc3", "lt2", "lgn", "lyn", "lc10 255", "pn5",
                        " 0 0 1 1", "ci 0 0 1", "pt 0 0", "sl 0 0 1 0 1 1",
                        "lg1", "ly0", "lc7", "cn2", "ch 0 0 1 0 ""x", "cn0 2 3 0.25 4", "ch 0 0 1 0 ""y", "cn""$ゴシック", "ch 0 0 1 0 ""z")

        Assert.Equal({"1", "2", "10"}, {data.SudtHeader.strHcw(1), data.SudtHeader.strHcw(2), data.SudtHeader.strHcw(10)})
        Assert.Equal("0.5", data.SudtHeader.strHcd(2))
        ' lga and lyf set group layer 10 and layer 15 as hexadecimal digits, and lgn and lyn leave
        ' them as they were. The line and circle keep pen colour 3, because lc10 only gives the
        ' solid its colour 255.
        Assert.Equal({10S, 15, 3, 2}, {data.SudtSen(1).shtGLayer, data.SudtSen(1).shtLayer, data.SudtSen(1).shtPenColor, data.SudtSen(1).shtType})
        Assert.Equal({10S, 15, 3, 2}, {data.SudtEnko(1).shtGLayer, data.SudtEnko(1).shtLayer, data.SudtEnko(1).shtPenColor, data.SudtEnko(1).shtType})
        Assert.Equal(5, data.Sudtten(1).shtPenColor)
        Assert.Equal(255, data.SudtSolid(1).intPenColor)
        With data.SudtMoji(1)
            ' A text of kind 2 takes its colour 6 from the second hcc value, not from lc7.
            Assert.Equal({"2", "1", "0", "6"}, {.strType, CStr(.shtGLayer), CStr(.shtLayer), CStr(.shtColor)})
        End With
        With data.SudtMoji(2)
            ' cn0 with four more numbers sets kind 0, width 2, height 3, spacing 0.25 and colour
            ' 4. Val turns the kind text into a number for the comparison.
            Assert.Equal({0.0, 2, 3, 0.25, 4}, {Val(.strType), .dblWide, .dblHight, .dblKankaku, .shtColor})
        End With
        ' After cn with a font name, the third text still reads kind 0.
        Assert.Equal("0", data.SudtMoji(3).strType)
    End Sub

    <Fact>
    Public Sub DimensionBlockHoldsItsLineAndText()
        ' The line and the cs text between msg and # form one dimension entry, with pen colour 2
        ' from lc2. Lines after # go back into the ordinary lists.
        Dim data = Read("lc2", "msg", " 0 -5 10 -5", "cs 4 -4 2 0 ""10", "#", " 1 1 2 2", "ch 0 0 1 0 ""t")

        Assert.Equal(1, UBound(data.SudtSunpou))
        With data.SudtSunpou(1)
            Assert.Equal({0.0, -5, 10, -5, 2}, {.SudtSen.dblX1, .SudtSen.dblY1, .SudtSen.dblX2, .SudtSen.dblY2, .SudtSen.shtPenColor})
            Assert.Equal({"cs", "10"}, {.SudtMoji.strMojiZokusei, .SudtMoji.strString})
        End With
        Assert.Equal(1, UBound(data.SudtSen))
        Assert.Equal(2.0, data.SudtSen(1).dblY2)
        Assert.Equal("t", data.SudtMoji(1).strString)
    End Sub
End Class
