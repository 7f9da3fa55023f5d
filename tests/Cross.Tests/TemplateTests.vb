' Job 16: the template figure of Czukei.dat placed on each point.
Public Class TemplateTests

    <Fact>
    Public Sub TemplateIsMovedTurnedAndDrawnInTheChosenColourAndType()
        Using host As New Host(Host.Crossing, Host.Sample("Czukei.dat"))
            Dim form = host.Start()
            form.CheckBox35.Checked = True
            form.CheckBox9.Checked = True
            ' Colour index 4 and type index 0 come out as lc5 and lt1 ahead of the template's
            ' elements.
            form.CheckBox18.Checked = True : form.ComboBox9.SelectedIndex = 4
            form.CheckBox27.Checked = True : form.ComboBox18.SelectedIndex = 0
            form.CheckBox45.Checked = True : form.TextBox9.Text = "1" : form.TextBox16.Text = "2"
            form.CheckBox46.Checked = True : form.TextBox18.Text = "90"

            Dim temp = host.Run(form)

            ' The solid keeps its own fill, lc10 65280, while the other elements take lc5.
            Assert.Equal({"lc5", "lt1", "lt1", "lg0", "ly0", "lc5", "lt1", " 8 6 8 16", " 13 11 3 11",
                          "ci 8 11 3", "ci 8 11 4 0 90 1 90",
                          "lc5", "ch 6 13 0 4 ""A",
                          "pn5", "pt 8 11", "pn5", "pt 4 15 1 90 2",
                          "lc10 65280", "sl 9 10 9 12 7 12",
                          "lc5", "msg", " 16 6 16 16", "lc5", "cs 15 10 0 2 ""10", "#"}, temp)
        End Using
    End Sub

    <Fact>
    Public Sub TemplateKeepsItsOwnAttributesAndWrapsMarkerAngles()
        Using host As New Host(Host.Crossing,
                               Host.Selection("lc2", "lt3", " 0 0 1 0", "ci 0 0 1 0 90 1 100", "pn6", "pt 0 0 1 -100 2"))
            Dim form = host.Start()
            form.CheckBox35.Checked = True
            form.CheckBox9.Checked = True
            ' With only the angle box checked, the template keeps its own colour and type.
            form.CheckBox46.Checked = True : form.TextBox18.Text = "-90"

            Dim temp = host.Run(form)

            ' Turning by −90° takes (1, 0) to (0, −1), so the line ends at (10, 9). The arc's tilt
            ' of 100 becomes 10, and the marker's −100 − 90 = −190 is brought back to 170.
            Assert.Equal({"lg0", "ly0", "lc2", "lt3", " 10 10 10 9", "ci 10 10 1 0 90 1 10", "pn6", "pt 10 10 1 170 2"}, temp)
        End Using
    End Sub

    <Fact>
    Public Sub MissingTemplateAtRunSaysSoAndWritesNothing()
        Using host As New Host(Host.Crossing, Host.Sample("Czukei.dat"))
            Dim form = host.Start()
            form.CheckBox35.Checked = True
            form.CheckBox9.Checked = True
            ' Deleting the template after the start makes the run itself fail.
            File.Delete(Path.Combine(host.Folder, "Czukei.dat"))

            ' Run returns Nothing, the single message names the file and the form is disposed.
            Assert.Null(host.Run(form))
            Assert.StartsWith("正常に【 Czukei.dat 】が読込出来ません。", Assert.Single(host.Messages))
            Assert.True(form.IsDisposed)
        End Using
    End Sub
End Class
