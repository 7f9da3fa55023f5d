'点と直線の距離を求める
'直線は（dblLineX1，dblLineY1）と（dblLineX2，dblLineY2）を通る。
'点は(dblX，dblY)
Module GetPerpendicular
    ''' <summary>
    ''' Returns a signed distance whose sign shows the point's side of the line, e.g. line
    ''' (0,0)-(1,0): a=0, b=1, c=0, giving 2 for (0,2) and -2 for (0,-2).
    ''' </summary>
    Function PointLineDistance(ByVal dblLineX1 As Double, ByVal dblLineY1 As Double,
               ByVal dblLineX2 As Double, ByVal dblLineY2 As Double,
               ByVal dblX As Double, ByVal dblY As Double) As Double
        Dim dblA As Double   '直線の式の a
        Dim dblB As Double   '直線の式の b
        Dim dblC As Double   '直線の式の c
        Dim dblAns As Double '解を入れておく


        ' These a, b and c make both given points satisfy ax+by+c=0.
        dblA = CDec(dblLineY1) - CDec(dblLineY2)
        dblB = CDec(dblLineX2) - CDec(dblLineX1)
        dblC = CDec(dblLineX1) * CDec(dblLineY2) - CDec(dblLineX2) * CDec(dblLineY1)


        dblAns = (CDec(dblA) * CDec(dblX) + CDec(dblB) * CDec(dblY) + CDec(dblC)) / Math.Sqrt(CDec(dblA) ^ 2 + CDec(dblB) ^ 2)


        Return dblAns
    End Function
End Module
