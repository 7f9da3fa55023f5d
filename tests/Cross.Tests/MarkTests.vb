Imports System.Drawing
Imports Cross

' Jobs 8-15: what each mark writes on the crossing (10, 10) of two lines, or on their end points.
Public Class MarkTests

    ''' <summary>
    ''' Checks the point source box by name (CheckBox35 unless a test passes another), lets the test
    ''' set its mark options, then runs the form and returns the lines it wrote. Every mark test
    ''' expects exactly one message from that run.
    ''' </summary>
    Private Shared Function Marks(setup As Action(Of Form1), Optional source As String = "CheckBox35") As String()
        Using host As New Host(Host.Crossing)
            Dim form = host.Start()
            ' Find also searches child containers, and (0) takes the first match, so the name must
            ' exist on the form.
            DirectCast(form.Controls.Find(source, True)(0), CheckBox).Checked = True
            setup(form)
            Dim temp = host.Run(form)
            Assert.Single(host.Messages)
            Return temp
        End Using
    End Function

    <Fact>
    Public Sub SlashWithColourTypeSizeAndAngle()
        ' Marks are centred on the crossing. A size of 4 gives half-widths of 2, and the 90° turn
        ' yields the slash from (12, 8) to (8, 12).
        Dim temp = Marks(Sub(f)
                             f.CheckBox1.Checked = True
                             f.CheckBox10.Checked = True : f.ComboBox1.SelectedIndex = 2
                             f.CheckBox19.Checked = True : f.ComboBox10.SelectedIndex = 1
                             f.CheckBox28.Checked = True : f.TextBox1.Text = "4"
                             f.CheckBox37.Checked = True : f.TextBox10.Text = "90"
                         End Sub)
        ' Each combo writes its index plus one, so colour index 2 becomes lc3 and type index 1
        ' becomes lt2.
        Assert.Equal({"lc3", "lt2", " 12 8 8 12"}, temp)
    End Sub

    <Fact>
    Public Sub Batsu()
        Dim temp = Marks(Sub(f)
                             f.CheckBox2.Checked = True
                             f.CheckBox29.Checked = True : f.TextBox2.Text = "2"
                         End Sub)
        ' Size 2 puts both strokes of the cross one unit either side of (10, 10).
        Assert.Equal({" 9 9 11 11", " 9 11 11 9"}, temp)
    End Sub

    <Fact>
    Public Sub TriangleWithFill()
        Dim temp = Marks(Sub(f)
                             f.CheckBox3.Checked = True
                             f.CheckBox30.Checked = True : f.TextBox3.Text = "6"
                             f.CheckBox48.Checked = True : f.PictureBox3.BackColor = Color.Red
                         End Sub)
        ' A side of 6 gives a height of 6·√3/2 ≈ 5.196. With the centroid on (10, 10), the base
        ' sits a third of that lower, at 8.267949, and the apex two thirds higher, at 13.464102.
        ' After the outline comes red's value 255 and then the solid through the three corners.
        Assert.Equal({" 7 8.267949 13 8.267949", " 10 13.464102 7 8.267949", " 10 13.464102 13 8.267949",
                      "lc10 255", "sl 7 8.267949 13 8.267949 10 13.464102"}, temp)
    End Sub

    <Fact>
    Public Sub BoxTurnedWithFill()
        Dim temp = Marks(Sub(f)
                             f.CheckBox4.Checked = True
                             f.CheckBox31.Checked = True : f.TextBox4.Text = "4"
                             f.CheckBox40.Checked = True : f.TextBox13.Text = "90"
                             f.CheckBox49.Checked = True : f.PictureBox4.BackColor = Color.Blue
                         End Sub)
        ' The fill colour is written with red in the low byte, so blue is 255·65536 = 16711680.
        ' The solid then lists the four corners in drawing order.
        Assert.Equal({" 12 8 8 8", " 8 8 8 12", " 8 12 12 12", " 12 12 12 8",
                      "lc10 16711680", "sl 12 8 8 8 8 12 12 12"}, temp)
    End Sub

    <Fact>
    Public Sub ConcentricCirclesWithFill()
        Dim temp = Marks(Sub(f)
                             f.CheckBox5.Checked = True
                             f.CheckBox32.Checked = True : f.TextBox5.Text = "10"
                             f.TextBox14.Text = "4"
                             f.CheckBox50.Checked = True : f.PictureBox5.BackColor = Color.Lime
                         End Sub)
        ' The size 10 is the outer radius and four rings give radii of 10·k/4 for k = 1 to 4. The
        ' fill covers the outer circle from 0 to 6.283185 radians, and lime comes out as 255·256 =
        ' 65280.
        Assert.Equal({"ci 10 10 2.5", "ci 10 10 5", "ci 10 10 7.5", "ci 10 10 10", "lc10 65280", "sc 10 10 10 1 0 0 6.283185 100"}, temp)
    End Sub

    <Fact>
    Public Sub OneCircleWithoutRingCount()
        Dim temp = Marks(Sub(f)
                             f.CheckBox5.Checked = True
                             f.CheckBox32.Checked = True : f.TextBox5.Text = "10"
                         End Sub)
        ' With no ring count and no fill, only the outer circle of radius 10 is written.
        Assert.Equal({"ci 10 10 10"}, temp)
    End Sub

    <Fact>
    Public Sub PointMarkerWithColourKindSizeAndAngle()
        Dim temp = Marks(Sub(f)
                             f.CheckBox6.Checked = True
                             f.CheckBox15.Checked = True : f.ComboBox6.SelectedIndex = 0
                             f.CheckBox24.Checked = True : f.ComboBox15.SelectedIndex = 8
                             f.CheckBox33.Checked = True : f.TextBox6.Text = "2"
                             f.CheckBox42.Checked = True : f.TextBox15.Text = "45"
                         End Sub)
        ' Colour index 0 writes pn1 ahead of the point, and size 2 and angle 45 follow the
        ' position in the pt line.
        Assert.Equal({"pn1", "pt 10 10 2 45 2"}, temp)
    End Sub

    <Fact>
    Public Sub PointWithColour()
        Dim temp = Marks(Sub(f)
                             f.CheckBox7.Checked = True
                             f.CheckBox16.Checked = True : f.ComboBox7.SelectedIndex = 3
                         End Sub)
        ' Without size or angle options, the point carries its position only.
        Assert.Equal({"pn4", "pt 10 10"}, temp)
    End Sub

    <Fact>
    Public Sub NumberedTextWithKindBasePointAndAngle()
        Dim temp = Marks(Sub(f)
                             f.CheckBox8.Checked = True
                             f.CheckBox17.Checked = True : f.ComboBox8.SelectedIndex = 1
                             f.CheckBox25.Checked = True : f.ComboBox16.SelectedIndex = 4
                             f.CheckBox26.Checked = True : f.TextBox8.Text = "No"
                             f.CheckBox44.Checked = True : f.TextBox17.Text = "90"
                             f.CheckBox53.Checked = True : f.TextBox19.Text = "01" : f.TextBox7.Text = "1"
                         End Sub, "CheckBox41")
        ' The serial starts at 01 and rises by 1 in the order the ends are read. The vector 0 9.5
        ' points along y because the text is turned 90°.
        Assert.Equal({"cn2", "cc5", "ch 0 0 0 9.5 ""No01", "ch 20 20 0 9.5 ""No02", "ch 0 20 0 9.5 ""No03", "ch 20 0 0 9.5 ""No04"}, temp)
    End Sub

    <Fact>
    Public Sub SerialNumbersKeepTheStartWidthAndWideCharactersCountWhole()
        Dim temp = Marks(Sub(f)
                             f.CheckBox8.Checked = True
                             f.CheckBox17.Checked = True : f.ComboBox8.SelectedIndex = 1
                             f.CheckBox26.Checked = True : f.TextBox8.Text = "サ"
                             f.CheckBox53.Checked = True : f.TextBox19.Text = "001" : f.TextBox7.Text = "5"
                         End Sub, "CheckBox41")
        ' A start of 001 with a step of 5 gives 001, 006, 011 and 016, keeping the three-digit
        ' width, with the prefix サ in front of each.
        Assert.Equal({"cn2", "ch 0 0 12 0 ""サ001", "ch 20 20 12 0 ""サ006", "ch 0 20 12 0 ""サ011", "ch 20 0 12 0 ""サ016"}, temp)
    End Sub

    <Fact>
    Public Sub SerialNumbersWiderThanTheStartTextGetNoZeros()
        Dim temp = Marks(Sub(f)
                             f.CheckBox8.Checked = True
                             f.CheckBox17.Checked = True : f.ComboBox8.SelectedIndex = 1
                             f.CheckBox53.Checked = True : f.TextBox19.Text = "8" : f.TextBox7.Text = "1"
                         End Sub, "CheckBox41")
        ' Skip(1) drops the cn2 line, and each text is cut from its opening quote. Counting up
        ' from 8 by 1 reaches two digits at 10, and no zero is added to 8 or 9.
        Assert.Equal({"""8", """9", """10", """11"}, temp.Skip(1).Select(Function(l) l.Substring(l.IndexOf(""""c))))
    End Sub
End Class
