Imports System.Reflection
Imports Cross

' Job 1 (start) and the first mark job, run on the stubs/ sample as the host leaves it.
Public Class StartTests

    <Fact>
    Public Sub StartReadsTheSampleAndOffersTheTemplate()
        Using host As New Host(Host.Sample("jwc_temp.txt"), Host.Sample("Czukei.dat"))
            Dim form = host.Start()
            ' The reader is held in Form1's private CL field and is reached by reflection to count
            ' what the start read.
            Dim data = DirectCast(GetType(Form1).GetField("CL", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), jwc_tenp_read).JwcTempData

            Assert.Empty(host.Messages)
            ' CheckBox9 is enabled when a template file is given.
            Assert.True(form.CheckBox9.Enabled)
            Assert.Equal({3, 2, 1, 1, 1, 1}, {UBound(data.SudtSen), UBound(data.SudtEnko), UBound(data.SudtMoji),
                                             UBound(data.Sudtten), UBound(data.SudtSolid), UBound(data.SudtSunpou)})
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutTheHostFileSaysSoAndQuits()
        ' Without a host file, the start shows one message and disposes the form.
        Using host As New Host(Nothing)
            Dim form = host.Start()

            Assert.StartsWith("正常に【 jwc_temp.txt 】が読込出来ません。", Assert.Single(host.Messages))
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub SlashOnEachLineCrossingOfTheSample()
        Using host As New Host(Host.Sample("jwc_temp.txt"))
            Dim form = host.Start()
            ' Without Czukei.dat, the template option stays disabled.
            Assert.False(form.CheckBox9.Enabled)
            form.CheckBox35.Checked = True
            form.CheckBox1.Checked = True
            form.CheckBox28.Checked = True
            form.TextBox1.Text = "2"

            Dim temp = host.Run(form)

            ' Size 2 puts each slash one unit either side of the crossings at (50, 50), (20, 20)
            ' and (80, 20).
            Assert.Equal({" 49 49 51 51", " 19 19 21 21", " 79 19 81 21"}, temp)
            Assert.Equal({"【 3 】 の交点 を処理しました。"}, host.Messages)
        End Using
    End Sub
End Class
