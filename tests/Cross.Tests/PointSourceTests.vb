' Jobs 2-7 and 17: where the points come from, marked with 点 (pt x y), and the result message.
Public Class PointSourceTests

    ' The head of the result message when an ellipse was left out of the crossings.
    Private Const EllipseWarning As String = "選択された要素の中に楕円、楕円個が含まれています。" & vbCrLf & "これらの要素と、他の要素の交点計算を行いませんでした。" & vbCrLf

    ''' <summary>
    ''' Checks each named source box plus CheckBox7, the point mark written as pt. It then runs the
    ''' form and returns the written lines, handing back every message of the run through messages.
    ''' </summary>
    Private Shared Function Points(selection As String, ByRef messages As List(Of String), ParamArray sources() As String) As String()
        Using host As New Host(selection)
            Dim form = host.Start()
            For Each source In sources
                DirectCast(form.Controls.Find(source, True)(0), CheckBox).Checked = True
            Next
            form.CheckBox7.Checked = True
            Dim temp = host.Run(form)
            messages = host.Messages
            Return temp
        End Using
    End Function

    <Fact>
    Public Sub ParallelLinesGiveNoPoint()
        Dim messages As List(Of String) = Nothing
        ' The lines at y = 0 and y = 5 never meet, so nothing is written and only the no-point
        ' message appears.
        Assert.Empty(Points(Host.Selection(" 0 0 10 0", " 0 5 10 5"), messages, "CheckBox35"))
        Assert.Equal({"交点、端点はありませんでした。"}, messages)
    End Sub

    <Fact>
    Public Sub LineCrossesTouchesOrMissesCircleAndArc()
        Dim messages As List(Of String) = Nothing
        ' Against the radius 5 circle, y = 3 crosses at x = ±√(25 − 9) = ±4, y = 5 touches once at
        ' (0, 5), and y = 8 misses. The vertical x = 103 meets the arc's circle at y = 100 ± 4,
        ' and only 104 lies within the arc's 0° to 90°.
        Dim temp = Points(Host.Selection(" -10 3 10 3", " -10 5 10 5", " -10 8 10 8", " 103 90 103 110",
                                         "ci 0 0 5", "ci 100 100 5 0 90 1 0"), messages, "CheckBox34")

        Assert.Equal({"pt -4 3", "pt 4 3", "pt 0 5", "pt 103 104"}, temp)
        Assert.Equal({"【 4 】 の交点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub LineStoppingShortOfAnArcGetsNoPoint()
        Dim messages As List(Of String) = Nothing
        ' y = 5 would meet the arc's circle at x = 57, beyond the line's end at 50. The vertical x
        ' = 30 meets its arc's circle at y = ±3, and only (30, 3), at 90°, lies inside 30° to
        ' 150°.
        Dim temp = Points(Host.Selection(" 40 5 50 5", "ci 60 5 3 90 270 1 0", " 30 -5 30 5", "ci 30 0 3 30 150 1 0"), messages, "CheckBox34")

        Assert.Equal({"pt 30 3"}, temp)
        Assert.Equal({"【 1 】 の交点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub TangentPointOutsideTheArcIsNotMarked()
        Dim messages As List(Of String) = Nothing
        ' Both tangent points lie outside 90° to 180°: (0, −5) on the arc's circle and (5, 0)
        ' where that circle meets the other one. Only the line's touch on the full circle at (10,
        ' −5) is kept.
        Dim temp = Points(Host.Selection(" -10 -5 20 -5", "ci 0 0 5 90 180 1 0", "ci 10 0 5"), messages, "CheckBox34", "CheckBox36")

        Assert.Equal({"pt 10 -5"}, temp)
        Assert.Equal({"【 1 】 の交点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub CircleInsideAnotherGivesNoPoint()
        Dim messages As List(Of String) = Nothing
        ' Centres 8 apart with radii 5 meet at x = 4, y = ±3. The radius 2 circle lies inside the
        ' first circle, and the radius 1 circle sits 1 from the centre of a radius 5 circle,
        ' inside it.
        Dim temp = Points(Host.Selection("ci 0 0 5", "ci 8 0 5", "ci 0 0 2", "ci 100 0 5", "ci 101 0 1"), messages, "CheckBox36")

        Assert.Equal({"pt 4 3", "pt 4 -3"}, temp)
        Assert.Equal({"【 2 】 の交点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub LineWhoseExtensionTouchesACircleGetsNoPoint()
        Dim messages As List(Of String) = Nothing
        ' The upper line would touch the circle at (0, 5) only if extended, so only the lower
        ' line's touch is marked.
        Dim temp = Points(Host.Selection(" 20 5 30 5", " -10 -5 10 -5", "ci 0 0 5"), messages, "CheckBox34")

        Assert.Equal({"pt 0 -5"}, temp)
        Assert.Equal({"【 1 】 の交点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub ArcEndingAt360KeepsItsEndsAndNothingElse()
        Dim messages As List(Of String) = Nothing
        ' On the arc from 270° to 360°, (5, 0) at 0° counts as its 360° end and (0, −5) is its
        ' start, while (0, 5) at 90° is off it. The second arc keeps (25, 0) at its 360° end.
        Dim temp = Points(Host.Selection(" -10 5 10 5", " 0 0 10 0", " 0 -10 0 0", " 20 0 30 0", "ci 0 0 5 270 360 1 0", "ci 20 0 5 160 360 1 0"),
                          messages, "CheckBox34")

        Assert.Equal({"pt 5 0", "pt 0 -5", "pt 25 0"}, temp)
        Assert.Equal({"【 3 】 の交点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub CircleTouchingAnArcsCircleOffTheArcGetsNoPoint()
        Dim messages As List(Of String) = Nothing
        ' Both pairs touch from outside. (5, 0) sits at 180° on an arc of 0° to 90° and is
        ' dropped, while (35, 0) at 180° lies within 90° to 270°.
        Dim temp = Points(Host.Selection("ci 0 0 5", "ci 10 0 5 0 90 1 0", "ci 30 0 5", "ci 40 0 5 90 270 1 0"), messages, "CheckBox36")

        Assert.Equal({"pt 35 0"}, temp)
        Assert.Equal({"【 1 】 の交点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub CirclesTouchingFromInsideGiveOnePointEach()
        Dim messages As List(Of String) = Nothing
        ' Centre distances of 0.3 = 1 − 0.7 and 2 = 5 − 3 make each pair touch from inside, at (1,
        ' 0) and (25, 0).
        Dim temp = Points(Host.Selection("ci 0 0 1", "ci 0.3 0 0.7", "ci 20 0 5", "ci 22 0 3"), messages, "CheckBox36")

        Assert.Equal({"pt 1 0", "pt 25 0"}, temp)
        Assert.Equal({"【 2 】 の交点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub CircleCrossesArcWithinItsRange()
        Dim messages As List(Of String) = Nothing
        ' Seen from the arc's centre (8, 0), (4, 3) lies near 143°, inside 90° to 180°, while (4,
        ' −3) lies near 217° and is not kept.
        Dim temp = Points(Host.Selection("ci 0 0 5", "ci 8 0 5 90 180 1 0", "ci 100 100 1"), messages, "CheckBox36")

        Assert.Equal({"pt 4 3"}, temp)
        Assert.Equal({"【 1 】 の交点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub CircleIsNotCrossedWithALaterEllipse()
        Dim messages As List(Of String) = Nothing
        ' The third entry has a ratio of 0.5, so it takes no part. The two circles meet at y = 4,
        ' x = ±3, and the message gains the ellipse warning at its head.
        Dim temp = Points(Host.Selection("ci 0 0 5", "ci 0 8 5", "ci 8 0 5 90 270 0.5 0"), messages, "CheckBox36")

        Assert.Equal({"pt -3 4", "pt 3 4"}, temp)
        Assert.Equal({EllipseWarning & "【 2 】 の交点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub EndPointsOfLinesArcsAndDimensionLines()
        Dim messages As List(Of String) = Nothing
        ' The line, the arc's two ends and the dimension line between msg and # give end points,
        ' while the full circle gives none.
        Dim temp = Points(Host.Selection(" 0 0 10 0", "ci 0 0 5 0 90 1 0", "ci 0 0 9", "msg", " 0 -5 10 -5", "cs 4 -4 2 0 ""10", "#"),
                          messages, "CheckBox41", "CheckBox43", "CheckBox47")

        ' Lines equal to z3 are left out before the points are compared.
        Assert.Equal({"pt 0 0", "pt 10 0", "pt 5 0", "pt 0 5", "pt 0 -5", "pt 10 -5"}, temp.Where(Function(l) l <> "z3"))
        Assert.Equal({"【 6 】 の端点 を処理しました。"}, messages)
    End Sub

    <Fact>
    Public Sub MessageCountsBothKindsAndWarnsOfEllipses()
        Dim messages As List(Of String) = Nothing
        ' The line crosses the circle at x = ±5 and ends at ±10. Crossings are listed before end
        ' points, and the message counts each kind.
        Dim temp = Points(Host.Selection(" -10 0 10 0", "ci 0 0 5", "ci 0 0 3 0 360 0.5 0"), messages, "CheckBox34", "CheckBox41")

        Assert.Equal({"pt -5 0", "pt 5 0", "pt -10 0", "pt 10 0"}, temp)
        Assert.Equal({EllipseWarning & "【 2 】 の交点【 2 】 の端点 を処理しました。"}, messages)
    End Sub
End Class
