Imports System.IO


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each control below is declared WithEvents, so any method whose Handles clause names it is
    ''' attached to that control and fires during the assignments in Load_Setting. The declaration
    ''' order here has no bearing on the file layout. Only the sequence of reads in Load_Setting
    ''' fixes which line feeds which control.
    ''' </summary>
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox23 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox26 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox28 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox29 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox30 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox31 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox32 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox33 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox37 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox38 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox39 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox40 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox42 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25 As System.Windows.Forms.CheckBox

    '設定ファイルの読み込み
    Private Sub Load_Setting()
        ' FreeFile supplies a file number that FileOpen is not already using. It is called outside
        ' the Try, so a failure here reaches the caller instead of a message box.
        Dim iFileNum As Integer = FreeFile()
        ' Every assignment below raises the control's change event. Any handlers therefore run
        ' mid-load, while later controls still hold their old values.
        Try
            ' Each LineInput call reads one whole line without its terminator and overwrites this
            ' variable. The file is opened with LockWrite, so other processes can read it but not
            ' write it while it is open. If the file ends early, LineInput throws at end of file
            ' and the general handler shows the message. Controls assigned before that point keep
            ' their new values. For example, a 30-line file updates the first 29 checkboxes and
            ' nothing else.
            Dim oneLine As String

            'READモードでオープンする
            FileOpen(iFileNum, strFoldName & "cross.dat", OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)

            'クロス
            oneLine = LineInput(iFileNum)
            ' The first line must equal "cross". Otherwise the sub returns with no message and
            ' leaves every control untouched.
            If oneLine <> "cross" Then
                ' FileClose with no argument closes every file opened through FileOpen, not only
                ' iFileNum. The Finally block closes again on this path as well.
                FileClose()
                ' The header check is an exact string comparison with no trimming, so a first line
                ' such as "cross " with a trailing space fails it.
                Exit Sub
            End If
            ' The file is positional: after the header come 50 checkbox lines, 17 combo lines and
            ' 19 text lines, 87 lines in all. There is no line for CheckBox47, 51, 52 or
            ' ComboBox17, so adding or reordering a read here shifts every later value. Whatever
            ' writes cross.dat must keep the same order.
            oneLine = LineInput(iFileNum)
            ' The line is converted to Boolean implicitly. "True", "False" and numbers work, with
            ' "0" giving False and "2" giving True. Any other text throws InvalidCastException
            ' into the general handler.
            CheckBox1.Checked = oneLine
            ' From here the pattern repeats strictly: one LineInput, then one assignment. Removing
            ' a read without its assignment, or the reverse, makes every later control take its
            ' neighbour's value.
            oneLine = LineInput(iFileNum)
            CheckBox2.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox3.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox4.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox5.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox6.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox7.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox8.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox9.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox10.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox11.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox12.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox13.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox14.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox15.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox16.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox17.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox18.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox19.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox20.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox21.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox22.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox23.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox24.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox25.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox26.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox27.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox28.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox29.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox30.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox31.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox32.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox33.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox34.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox35.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox36.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox37.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox38.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox39.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox40.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox41.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox42.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox43.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox44.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox45.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox46.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox48.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox49.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox50.Checked = oneLine
            oneLine = LineInput(iFileNum)
            CheckBox53.Checked = oneLine

            oneLine = LineInput(iFileNum)
            ' Val takes the leading number of the line, so "2abc" gives 2, and an empty or
            ' non-numeric line gives 0, selecting the first item. An index of -1 clears the
            ' selection. An index equal to or above the item count, or below -1, throws
            ' ArgumentOutOfRangeException.
            ComboBox1.SelectedIndex = Val(oneLine)
            ' An index that throws here stops the whole load at this point. For example, a value
            ' of 5 for ComboBox2 when it holds 3 items throws, so ComboBox2, the later combo boxes
            ' and all nineteen text boxes keep their previous contents. Everything above has
            ' already changed by then.
            oneLine = LineInput(iFileNum)
            ComboBox2.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox3.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox4.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox5.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox6.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox7.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox8.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox9.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox10.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox11.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox12.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox13.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox14.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox15.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox16.SelectedIndex = Val(oneLine)
            oneLine = LineInput(iFileNum)
            ComboBox18.SelectedIndex = Val(oneLine)

            oneLine = LineInput(iFileNum)
            TextBox1.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox2.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox3.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox4.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox5.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox6.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox7.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox8.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox9.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox10.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox11.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox12.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox13.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox14.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox15.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox16.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox17.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox18.Text = oneLine
            oneLine = LineInput(iFileNum)
            TextBox19.Text = oneLine

        Catch ex As System.IO.FileNotFoundException
            ' This handler runs when FileOpen cannot find the file. The path is a plain
            ' concatenation, so strFoldName must end with a path separator: a value of C:\app
            ' would make it look for C:\appcross.dat.
            MessageBox.Show("初期設定ファイル 【 " & strFoldName & "cross.dat 】 がありません。" & vbCrLf & vbCrLf & "【 " & strFoldName & "cross.exe 】 と同じフォルダに【 cross.dat 】が必要です。", Me.Text, MessageBoxButtons.OK)
        Catch ex As System.Exception
            ' Every other failure lands here and shows only the exception text, with the form's
            ' title as caption. Examples are a line that cannot become a Boolean, an out-of-range
            ' combo index or reaching end of file. Nothing is rethrown or returned, so the caller
            ' cannot tell a complete load from a partial one.
            MessageBox.Show(ex.Message, Me.Text)
        Finally
            ' This runs on every path, including the early return for a wrong header.
            FileClose()
        End Try
    End Sub

End Class
