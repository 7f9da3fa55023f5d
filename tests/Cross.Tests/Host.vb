Imports System.Reflection
Imports Cross

' Test helper: a working folder laid out as the host leaves it (jwc_temp.txt, Czukei.dat,
' cross.dat), the program's window started in it, and every message box it shows, read and closed.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Class Host
    Implements IDisposable

    Public ReadOnly Folder As String
    Public ReadOnly Messages As New List(Of String)
    ' The button that closes a colour dialog.
    Public DialogButton As String = "OK"
    Private ReadOnly OldFolder As String
    Private WithEvents Closer As New Timer With {.Interval = 50}

    Public Sub New(jwcTemp As String, Optional czukei As String = Nothing)
        Folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        If jwcTemp IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "jwc_temp.txt"), jwcTemp)
        If czukei IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "Czukei.dat"), czukei)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cross.dat"), Path.Combine(Folder, "cross.dat"))
        ' My.Settings is one per process: each test starts from the default fill colours.
        Cross.My.MySettings.Default.p3color = Drawing.SystemColors.Control
        Cross.My.MySettings.Default.p4color = Drawing.SystemColors.Control
        Cross.My.MySettings.Default.p5color = Drawing.SystemColors.Control
        OldFolder = Environment.CurrentDirectory
        Environment.CurrentDirectory = Folder
        Closer.Start()
    End Sub

    ' A selection as the host writes it: text kinds 1-10 and layer 0, pen 1, type 1, then the elements.
    Public Shared Function Selection(ParamArray elements() As String) As String
        Return String.Join(vbLf, {"hq", "hcw 2 4 6 8 10 12 14 16 18 20", "hcd 0 1 0 0 0 0 0 0 0 0",
                                  "hcc 1 2 3 4 5 6 7 8 9 1", "lg0", "ly0", "lc1", "lt1"}.Concat(elements)) & vbLf
    End Function

    ' Two lines that cross at (10, 10).
    Public Shared ReadOnly Crossing As String = Selection(" 0 0 20 20", " 0 20 20 0")

    ' A sample file of stubs/, as the host would write it.
    Public Shared Function Sample(name As String) As String
        Return File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "stubs", name))
    End Function

    Public Function Start() As Form1
        Dim form As New Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ' Presses 実行 and returns the lines written to temp.txt (Nothing when none was written).
    Public Function Run(form As Form1) As String()
        form.Button1.PerformClick()
        Application.DoEvents()
        Dim temp As String = Path.Combine(Folder, "temp.txt")
        If Not File.Exists(temp) Then Return Nothing
        Return File.ReadAllLines(temp).Where(Function(l) l <> "").Select(AddressOf Tidy).ToArray()
    End Function

    ' Rounds every number of a command line to 6 decimals, so that 3.0000000000000004 reads 3.
    Private Shared Function Tidy(line As String) As String
        Return String.Join(" ", line.Split(" "c).Select(
            Function(word)
                Dim value As Double
                If Not Double.TryParse(word, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, value) Then Return word
                Return (Math.Round(value, 6) + 0.0).ToString(Globalization.CultureInfo.InvariantCulture)
            End Function))
    End Function

    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Select Case open.GetType().Name
                Case "MessageBoxForm"
                    Messages.Add(CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open)))
                    open.Close()
                Case "DialogForm"
                    open.Controls.OfType(Of Button)().First(Function(b) b.Text = DialogButton).PerformClick()
            End Select
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Stop()
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            open.Dispose()
        Next
        Environment.CurrentDirectory = OldFolder
        Directory.Delete(Folder, True)
    End Sub
End Class
