Imports System.Drawing
Imports System.Reflection
Imports Cross

' Jobs 19-22: option switches, fill colours, settings kept in cross.dat, and 中止.
Public Class OptionTests

    <Fact>
    Public Sub OptionsSwitchAndClearTheirDependentControls()
        Using host As New Host(Host.Crossing, "")
            Dim form = host.Start()
            form.CheckBox1.Checked = True
            form.CheckBox10.Checked = True : form.ComboBox1.SelectedIndex = 2
            form.CheckBox28.Checked = True : form.TextBox1.Text = "4"
            Assert.True(form.ComboBox1.Enabled And form.TextBox1.Enabled)

            ' Unchecking the slash option must also uncheck and disable its colour box, reset the
            ' combo to -1 and empty the size text.
            form.CheckBox1.Checked = False
            Assert.Equal({False, False, False, False}, {form.CheckBox10.Checked, form.CheckBox10.Enabled, form.ComboBox1.Enabled, form.TextBox1.Enabled})
            Assert.Equal({"-1", ""}, {CStr(form.ComboBox1.SelectedIndex), form.TextBox1.Text})

            ' The template's dependent boxes only become available once CheckBox9 is on, and
            ' unchecking it again clears the size box and its text.
            form.CheckBox9.Checked = True
            form.CheckBox45.Checked = True : form.TextBox9.Text = "1"
            Assert.True(form.CheckBox18.Enabled And form.CheckBox27.Enabled And form.CheckBox46.Enabled And form.TextBox16.Enabled)
            form.CheckBox9.Checked = False
            Assert.Equal({False, False, False}, {form.CheckBox45.Checked, form.CheckBox46.Enabled, form.TextBox9.Enabled})
            Assert.Equal("", form.TextBox9.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FillColourIsPickedAndComesBackAtTheNextStart()
        Using host As New Host(Host.Crossing)
            ' The default colours saved first, so that no colour saved by an earlier run comes back.
            Cross.My.MySettings.Default.Save()
            Dim form = host.Start()
            form.CheckBox3.Checked = True
            form.CheckBox48.Checked = True
            form.ColorDialog1.Color = Color.Red
            ' With the host's default dialog answer, the colour set beforehand becomes the fill
            ' shown in PictureBox3.
            form.Button3.PerformClick()
            ' A colour chosen and then cancelled is not taken.
            form.ColorDialog1.Color = Color.Blue
            host.DialogButton = "Cancel"
            form.Button3.PerformClick()

            ' Comparing ToArgb values avoids a mismatch between a named colour and the same colour
            ' built from numbers, which Color equality would report.
            Assert.Equal(Color.Red.ToArgb(), form.PictureBox3.BackColor.ToArgb())
            ' As the program's exit saves them, then as a new start loads them.
            GetType(Cross.My.MySettings).GetMethod("AutoSaveSettings", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {Nothing, EventArgs.Empty})
            ' Reload drops the values held in memory, so the next Start sees only what was saved.
            Cross.My.MySettings.Default.Reload()
            Assert.Equal(Color.Red.ToArgb(), host.Start().PictureBox3.BackColor.ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAfterARunAndRestoredAtTheNextStart()
        Using host As New Host(Host.Crossing)
            Dim form = host.Start()
            form.CheckBox35.Checked = True
            form.CheckBox1.Checked = True
            form.CheckBox10.Checked = True : form.ComboBox1.SelectedIndex = 2
            form.CheckBox28.Checked = True : form.TextBox1.Text = "4"
            ' The run is what writes cross.dat here, and the next Start on the same host reads it
            ' back.
            host.Run(form)

            Dim again = host.Start()
            Assert.Equal({True, True, True, True}, {again.CheckBox35.Checked, again.CheckBox1.Checked, again.CheckBox10.Checked, again.CheckBox28.Checked})
            Assert.Equal({"2", "4"}, {CStr(again.ComboBox1.SelectedIndex), again.TextBox1.Text})

            Dim lines = File.ReadAllLines("cross.dat")
            ' Changing only the first line is enough to stop the saved choices coming back, so the
            ' next start leaves CheckBox1 off.
            lines(0) = "other"
            File.WriteAllLines("cross.dat", lines)
            Assert.False(host.Start().CheckBox1.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub CancelQuitsWithoutWritingAnything()
        Using host As New Host(Host.Crossing)
            Dim settings = File.ReadAllText("cross.dat")
            Dim form = host.Start()
            form.CheckBox35.Checked = True
            form.CheckBox7.Checked = True
            ' Button2 closes the form, and DoEvents lets the pending close be handled before the
            ' checks.
            form.Button2.PerformClick()
            Application.DoEvents()

            Assert.True(form.IsDisposed)
            Assert.False(File.Exists("temp.txt"))
            ' The settings text must be exactly what it was before the start.
            Assert.Equal(settings, File.ReadAllText("cross.dat"))
        End Using
    End Sub
End Class
