' Drives a settings form in which a checkbox in a first tier (CheckBox1 to CheckBox9) enables a
' group of second-tier checkboxes, and each second-tier checkbox enables one or two input
' controls: a combo box, text box, colour button or pair of text boxes. Unchecking a first-tier
' box sets its children's Checked to False, which raises their CheckedChanged events, so the
' grouped second-tier handlers then disable and clear the input controls; the whole cascade comes
' from that chain of events. A shared KeyPress filter and Validating handlers limit what can be
' typed into the text boxes. Load reads a temp file through Jwc_Temp_Get, calls Load_Setting and
' enables CheckBox9 only when Czukei.dat can be opened. Two helpers turn an arc's start, end and
' tilt angles into radians.
Imports System.Math
Imports System.IO
Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to these controls, for example CheckBox18
    ''' and CheckBox27 in the grouped CheckedChanged handlers and TextBox9 and TextBox18 in the
    ''' KeyPress and Validating handlers.
    ''' </summary>
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents CheckBox27 As CheckBox
    Friend WithEvents CheckBox18 As CheckBox
    Friend WithEvents ComboBox18 As ComboBox
    Friend WithEvents ComboBox9 As ComboBox
    Friend WithEvents CheckBox9 As CheckBox
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents CheckBox46 As CheckBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents CheckBox47 As CheckBox

#Region "CheckBox1～CheckBox8_CheckedChanged"

    ''' <summary>
    ''' Enables CheckBox10, 19, 28 and 37 while CheckBox1 is on. When it is off, each child is
    ''' unchecked and disabled, so it cannot be switched back on by itself. Unchecking a child
    ''' raises its own CheckedChanged, which disables and clears ComboBox1, ComboBox10, TextBox1 or
    ''' TextBox10 in the grouped handlers further down.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then        '寸法設定
            CheckBox10.Enabled = True
            CheckBox19.Enabled = True
            CheckBox28.Enabled = True
            CheckBox37.Enabled = True
        Else
            ' CheckedChanged fires only when the value actually changes. A child that is already
            ' unchecked raises nothing, and its input control is already disabled from the last
            ' time it was unchecked.
            CheckBox10.Checked = False
            CheckBox10.Enabled = False
            CheckBox19.Checked = False
            CheckBox19.Enabled = False
            CheckBox28.Checked = False
            CheckBox28.Enabled = False
            CheckBox37.Checked = False
            CheckBox37.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as CheckBox1 for CheckBox11, 20, 29 and 38, which lead on to ComboBox2,
    ''' ComboBox11, TextBox2 and TextBox11.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

        If CheckBox2.Checked = True Then        '見付寸法
            CheckBox11.Enabled = True
            CheckBox20.Enabled = True
            CheckBox29.Enabled = True
            CheckBox38.Enabled = True
        Else
            CheckBox11.Enabled = False
            CheckBox11.Checked = False
            CheckBox20.Enabled = False
            CheckBox20.Checked = False
            CheckBox29.Enabled = False
            CheckBox29.Checked = False
            CheckBox38.Enabled = False
            CheckBox38.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Controls five children, including CheckBox48, which gates the Button3 colour picker. When
    ''' unchecked, the PictureBox3 colour swatch is also put back to the system Control colour.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

        If CheckBox3.Checked = True Then        '開き１
            CheckBox12.Enabled = True
            CheckBox21.Enabled = True
            CheckBox30.Enabled = True
            CheckBox39.Enabled = True
            CheckBox48.Enabled = True
        Else
            CheckBox12.Enabled = False
            CheckBox12.Checked = False
            CheckBox21.Enabled = False
            CheckBox21.Checked = False
            CheckBox30.Enabled = False
            CheckBox30.Checked = False
            CheckBox39.Enabled = False
            CheckBox39.Checked = False
            CheckBox48.Enabled = False
            CheckBox48.Checked = False
            '色選択フレームを初期化
            PictureBox3.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CheckBox3 for the second group: CheckBox13, 22, 31, 40 and 49, the Button4 colour
    ''' picker and the PictureBox4 swatch.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged

        If CheckBox4.Checked = True Then        '開き２
            CheckBox13.Enabled = True
            CheckBox22.Enabled = True
            CheckBox31.Enabled = True
            CheckBox40.Enabled = True
            CheckBox49.Enabled = True
        Else
            CheckBox13.Enabled = False
            CheckBox13.Checked = False
            CheckBox22.Enabled = False
            CheckBox22.Checked = False
            CheckBox31.Enabled = False
            CheckBox31.Checked = False
            CheckBox40.Enabled = False
            CheckBox40.Checked = False
            CheckBox49.Enabled = False
            CheckBox49.Checked = False
            '色選択フレームを初期化
            PictureBox4.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
    End Sub

    ''' <summary>
    ''' Besides its four child checkboxes, it enables TextBox14 directly, with no checkbox in
    ''' between. Turning it off disables TextBox14, empties it, and resets the PictureBox5 swatch.
    ''' </summary>
    Private Sub CheckBox5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged

        If CheckBox5.Checked = True Then        '開き３
            CheckBox14.Enabled = True
            CheckBox23.Enabled = True
            CheckBox32.Enabled = True
            CheckBox50.Enabled = True
            TextBox14.Enabled = True
        Else
            CheckBox14.Enabled = False
            CheckBox14.Checked = False
            CheckBox23.Enabled = False
            CheckBox23.Checked = False
            CheckBox32.Enabled = False
            CheckBox32.Checked = False
            CheckBox50.Enabled = False
            CheckBox50.Checked = False
            '色選択フレームを初期化
            PictureBox5.BackColor = Color.FromKnownColor(KnownColor.Control)
            TextBox14.Enabled = False   '右下がりコード入力枠
            TextBox14.Text = ""         '右下がりコード入力枠
        End If
    End Sub

    ''' <summary>
    ''' Same enable, or uncheck and disable, pattern for CheckBox15, 24, 33 and 42, which lead to
    ''' ComboBox6, ComboBox15, TextBox6 and TextBox15.
    ''' </summary>
    Private Sub CheckBox6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged

        If CheckBox6.Checked = True Then        '傾斜
            CheckBox15.Enabled = True
            CheckBox24.Enabled = True
            CheckBox33.Enabled = True
            CheckBox42.Enabled = True
        Else
            CheckBox15.Enabled = False
            CheckBox15.Checked = False
            CheckBox24.Enabled = False
            CheckBox24.Checked = False
            CheckBox33.Enabled = False
            CheckBox33.Checked = False
            CheckBox42.Enabled = False
            CheckBox42.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Has a single child. CheckBox16 in turn gates ComboBox7.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged

        If CheckBox7.Checked = True Then        '丁度勾配あり(UDO)
            CheckBox16.Enabled = True
        Else
            CheckBox16.Enabled = False
            CheckBox16.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Controls five children. CheckBox25 gates ComboBox16, CheckBox26 gates TextBox8, CheckBox44
    ''' gates TextBox17, and CheckBox53 gates the TextBox19 and TextBox7 pair.
    ''' </summary>
    Private Sub CheckBox8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged

        If CheckBox8.Checked = True Then        '平面記号用設定
            CheckBox17.Enabled = True
            CheckBox25.Enabled = True
            CheckBox26.Enabled = True
            CheckBox44.Enabled = True
            CheckBox53.Enabled = True
        Else
            CheckBox17.Enabled = False
            CheckBox17.Checked = False
            CheckBox25.Enabled = False
            CheckBox25.Checked = False
            CheckBox26.Enabled = False
            CheckBox26.Checked = False
            CheckBox44.Enabled = False
            CheckBox44.Checked = False
            CheckBox53.Enabled = False
            CheckBox53.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Only the Enabled state of CheckBox18 and CheckBox27 is toggled here. Their Checked state,
    ''' and therefore ComboBox9 and ComboBox18, stay as they were. Form1_Load decides whether
    ''' CheckBox9 can be used at all.
    ''' </summary>
    Private Sub CheckBox9_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If CheckBox9.Checked = True Then        'z値の反転  
            CheckBox18.Enabled = True
            CheckBox27.Enabled = True

        Else
            CheckBox18.Enabled = False
            CheckBox27.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' One handler for CheckBox10 to CheckBox18. It picks the branch by comparing the sender's Name
    ''' with each control's Name, so every checkbox needs a distinct Name. Each CheckBoxN drives
    ''' ComboBox(N-9); for example, CheckBox14 drives ComboBox5.
    ''' </summary>
    Private Sub CheckBox10_18_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox17.CheckedChanged, CheckBox16.CheckedChanged, CheckBox15.CheckedChanged, CheckBox14.CheckedChanged, CheckBox13.CheckedChanged, CheckBox12.CheckedChanged, CheckBox11.CheckedChanged, CheckBox10.CheckedChanged, CheckBox18.CheckedChanged

        Select Case DirectCast(sender, CheckBox).Name

            Case CheckBox10.Name
                If CheckBox10.Checked = True Then
                    ComboBox1.Enabled = True
                Else
                    ComboBox1.Enabled = False
                    ' Clearing the selection while disabling means that a combo box switched off
                    ' by its checkbox never keeps a stale choice.
                    ComboBox1.SelectedIndex = -1  '--- コンボボックスは未選択にする
                End If

            Case CheckBox11.Name
                If CheckBox11.Checked = True Then
                    ComboBox2.Enabled = True
                Else
                    ComboBox2.Enabled = False
                    ComboBox2.SelectedIndex = -1 '--- コンボボックスは未選択にする
                End If

            Case CheckBox12.Name
                If CheckBox12.Checked = True Then
                    ComboBox3.Enabled = True
                Else
                    ComboBox3.Enabled = False
                    ComboBox3.SelectedIndex = -1  '--- コンボボックスは未選択にする
                End If

            Case CheckBox13.Name
                If CheckBox13.Checked = True Then
                    ComboBox4.Enabled = True
                Else
                    ComboBox4.Enabled = False
                    ComboBox4.SelectedIndex = -1  '--- コンボボックスは未選択にする
                End If

            Case CheckBox14.Name
                If CheckBox14.Checked = True Then
                    ComboBox5.Enabled = True
                Else
                    ComboBox5.Enabled = False
                    ComboBox5.SelectedIndex = -1  '--- コンボボックスは未選択にする
                End If

            Case CheckBox15.Name
                If CheckBox15.Checked = True Then
                    ComboBox6.Enabled = True
                Else
                    ComboBox6.Enabled = False
                    ComboBox6.SelectedIndex = -1  '--- コンボボックスは未選択にする
                End If

            Case CheckBox16.Name
                If CheckBox16.Checked = True Then
                    ComboBox7.Enabled = True
                Else
                    ComboBox7.Enabled = False
                    ComboBox7.SelectedIndex = -1    '--- コンボボックスは未選択にする
                End If

            Case CheckBox17.Name
                If CheckBox17.Checked = True Then
                    ComboBox8.Enabled = True
                Else
                    ComboBox8.Enabled = False
                    ComboBox8.SelectedIndex = -1  '--- コンボボックスは未選択にする
                End If


            Case CheckBox18.Name
                If CheckBox18.Checked = True Then
                    ComboBox9.Enabled = True
                Else
                    ComboBox9.Enabled = False
                    ComboBox9.SelectedIndex = -1   '--- コンボボックスは未選択にする
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Handles the third column of checkboxes. CheckBox19 to CheckBox24 drive ComboBox10 to
    ''' ComboBox15, CheckBox25 drives ComboBox16, CheckBox26 drives TextBox8 and CheckBox27 drives
    ''' ComboBox18.
    ''' </summary>
    Private Sub CheckBox19_27_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox27.CheckedChanged, CheckBox26.CheckedChanged, CheckBox25.CheckedChanged, CheckBox24.CheckedChanged, CheckBox23.CheckedChanged, CheckBox22.CheckedChanged, CheckBox21.CheckedChanged, CheckBox20.CheckedChanged, CheckBox19.CheckedChanged   '20070814追加,25,26を追加

        Select Case DirectCast(sender, CheckBox).Name

            Case CheckBox19.Name
                If CheckBox19.Checked = True Then
                    ComboBox10.Enabled = True
                Else
                    ComboBox10.Enabled = False
                    ComboBox10.SelectedIndex = -1  '--- コンボボックスは未選択にする
                End If

            Case CheckBox20.Name
                If CheckBox20.Checked = True Then
                    ComboBox11.Enabled = True
                Else
                    ComboBox11.Enabled = False
                    ComboBox11.SelectedIndex = -1  '--- コンボボックスは未選択にする
                End If

            Case CheckBox21.Name
                If CheckBox21.Checked = True Then
                    ComboBox12.Enabled = True
                Else
                    ComboBox12.Enabled = False
                    ComboBox12.SelectedIndex = -1  '--- コンボボックスは未選択にする
                End If

            Case CheckBox22.Name
                If CheckBox22.Checked = True Then
                    ComboBox13.Enabled = True
                Else
                    ComboBox13.Enabled = False
                    ComboBox13.SelectedIndex = -1    '--- コンボボックスは未選択にする
                End If

            Case CheckBox23.Name
                If CheckBox23.Checked = True Then
                    ComboBox14.Enabled = True
                Else
                    ComboBox14.Enabled = False
                    ComboBox14.SelectedIndex = -1  '--- コンボボックスは未選択にする
                End If

            Case CheckBox24.Name
                If CheckBox24.Checked = True Then
                    ComboBox15.Enabled = True
                Else
                    ComboBox15.Enabled = False
                    ComboBox15.SelectedIndex = -1    '--- コンボボックスは未選択にする
                End If

            Case CheckBox25.Name
                If CheckBox25.Checked = True Then
                    ComboBox16.Enabled = True         '20070814平面記号選択は常に使用可能であるが、表示されれば初期化する必要がある
                Else
                    ' Only Enabled changes in this branch. The ComboBox16 selection is left in
                    ' place when the checkbox is cleared.
                    ComboBox16.Enabled = False
                End If

            Case CheckBox26.Name
                If CheckBox26.Checked = True Then
                    TextBox8.Enabled = True 'CheckBox25オートチェック時に外さないから
                Else
                    TextBox8.Enabled = False
                    ' Emptying the text when disabling keeps the rule that a disabled text box
                    ' holds no value.
                    TextBox8.Text = ""
                End If

            Case CheckBox27.Name
                If CheckBox27.Checked = True Then
                    ComboBox18.Enabled = True 'CheckBox25オートチェック時に外さないから
                Else
                    ComboBox18.Enabled = False 'CheckBox25オートチェック時に外さないから         
                    ComboBox18.SelectedIndex = -1    '--- コンボボックスは未選択にする
                End If

        End Select


    End Sub

    ''' <summary>
    ''' CheckBox28 to CheckBox33 each drive the matching TextBox1 to TextBox6. CheckBox45 drives two
    ''' boxes, TextBox9 and TextBox16, which are enabled and cleared together.
    ''' </summary>
    Private Sub CheckBox28_36_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox45.CheckedChanged, CheckBox33.CheckedChanged, CheckBox32.CheckedChanged, CheckBox31.CheckedChanged, CheckBox30.CheckedChanged, CheckBox29.CheckedChanged, CheckBox28.CheckedChanged '20070808追加

        Select Case DirectCast(sender, CheckBox).Name

            Case CheckBox28.Name
                If CheckBox28.Checked = True Then
                    TextBox1.Enabled = True
                Else
                    TextBox1.Enabled = False
                    TextBox1.Text = ""
                End If

            Case CheckBox29.Name
                If CheckBox29.Checked = True Then
                    TextBox2.Enabled = True
                Else
                    TextBox2.Enabled = False
                    TextBox2.Text = ""
                End If

            Case CheckBox30.Name
                If CheckBox30.Checked = True Then
                    TextBox3.Enabled = True
                Else
                    TextBox3.Enabled = False
                    TextBox3.Text = ""
                End If

            Case CheckBox31.Name
                If CheckBox31.Checked = True Then
                    TextBox4.Enabled = True
                Else
                    TextBox4.Enabled = False
                    TextBox4.Text = ""
                End If

            Case CheckBox32.Name
                If CheckBox32.Checked = True Then
                    TextBox5.Enabled = True
                Else
                    TextBox5.Enabled = False
                    TextBox5.Text = ""
                End If

            Case CheckBox33.Name
                If CheckBox33.Checked = True Then
                    TextBox6.Enabled = True
                Else
                    TextBox6.Enabled = False
                    TextBox6.Text = ""
                End If


            ' Both text boxes follow this one checkbox, so neither can hold a value while the
            ' other is disabled.
            Case CheckBox45.Name
                If CheckBox45.Checked = True Then
                    TextBox9.Enabled = True
                    TextBox16.Enabled = True

                Else
                    TextBox9.Enabled = False
                    TextBox9.Text = ""
                    TextBox16.Enabled = False
                    TextBox16.Text = ""

                End If


        End Select

    End Sub

    ''' <summary>
    ''' Each checkbox here gates one of the text boxes that TextBox10_Validating limits to the range
    ''' -180 to 180: TextBox10 to TextBox13, TextBox15, TextBox17 and TextBox18. Clearing the text
    ''' on disable also empties the field, so the validator's empty-text early exit applies.
    ''' </summary>
    Private Sub CheckBox37_45_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox37.CheckedChanged, CheckBox42.CheckedChanged, CheckBox40.CheckedChanged, CheckBox39.CheckedChanged, CheckBox38.CheckedChanged, CheckBox44.CheckedChanged, CheckBox46.CheckedChanged '20070913追加といってもSは触らす、つまり１つのループ内にコードを書けないのだ V19制約


        Select Case DirectCast(sender, CheckBox).Name

            Case CheckBox37.Name
                If CheckBox37.Checked = True Then
                    TextBox10.Enabled = True
                Else
                    TextBox10.Enabled = False
                    TextBox10.Text = ""
                End If


            Case CheckBox38.Name
                If CheckBox38.Checked = True Then
                    TextBox11.Enabled = True
                Else
                    TextBox11.Enabled = False
                    TextBox11.Text = ""
                End If

            Case CheckBox39.Name
                If CheckBox39.Checked = True Then
                    TextBox12.Enabled = True
                Else
                    TextBox12.Enabled = False
                    TextBox12.Text = ""
                End If

            Case CheckBox40.Name
                If CheckBox40.Checked = True Then
                    TextBox13.Enabled = True
                Else
                    TextBox13.Enabled = False
                    TextBox13.Text = ""
                End If

            Case CheckBox42.Name
                If CheckBox42.Checked = True Then
                    TextBox15.Enabled = True
                Else
                    TextBox15.Enabled = False
                    TextBox15.Text = ""
                End If

            Case CheckBox44.Name
                If CheckBox44.Checked = True Then
                    TextBox17.Enabled = True
                Else
                    TextBox17.Enabled = False
                    TextBox17.Text = ""
                End If

            Case CheckBox46.Name '上方のImro用個々が変
                If CheckBox46.Checked = True Then
                    TextBox18.Enabled = True
                Else
                    TextBox18.Enabled = False
                    TextBox18.Text = ""
                End If

        End Select
    End Sub

    ''' <summary>
    ''' The colour checkboxes CheckBox48 to CheckBox50 enable Button3 to Button5. When one is
    ''' unchecked, its button is disabled and its swatch goes back to the Control colour, so no
    ''' chosen colour is left showing. CheckBox53 gates TextBox19, which must hold a positive
    ''' integer, together with TextBox7.
    ''' </summary>
    Private Sub CheckBox48_53_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox48.CheckedChanged, CheckBox49.CheckedChanged, CheckBox50.CheckedChanged, CheckBox53.CheckedChanged  '20070921追加 変更

        Select Case DirectCast(sender, CheckBox).Name

            Case CheckBox48.Name
                If CheckBox48.Checked = True Then
                    Button3.Enabled = True    '色選択ボタン
                Else
                    Button3.Enabled = False    '色選択ボタン
                    PictureBox3.BackColor = Color.FromKnownColor(KnownColor.Control)    '色選択フレームを初期化

                End If

            Case CheckBox49.Name
                If CheckBox49.Checked = True Then
                    Button4.Enabled = True
                Else
                    Button4.Enabled = False
                    PictureBox4.BackColor = Color.FromKnownColor(KnownColor.Control)    '色選択フレームを初期化
                End If

            Case CheckBox50.Name
                If CheckBox50.Checked = True Then
                    Button5.Enabled = True
                Else
                    Button5.Enabled = False
                    PictureBox5.BackColor = Color.FromKnownColor(KnownColor.Control)    '色選択フレームを初期化
                End If

            Case CheckBox53.Name
                If CheckBox53.Checked = True Then
                    TextBox19.Enabled = True
                    TextBox7.Enabled = True
                Else
                    TextBox19.Enabled = False
                    TextBox19.Text = ""
                    TextBox19.Enabled = False
                    TextBox7.Text = ""
                    TextBox7.Enabled = False
                End If


        End Select

    End Sub

    ''' <summary>
    ''' Ends the whole application instead of closing only this form.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Shared input filter for all nineteen text boxes. Setting e.Handled throws the key away and
    ''' Beep signals the rejection. Keys.Space is 32 and Keys.D9 is 57, so rejected keys are space
    ''' through comma (32 to 44), '/' (47) and anything above '9'. Accepted keys are '-', '.', the
    ''' digits and control keys below space, such as Backspace (8). For example, 'a' (97) is
    ''' rejected and '.' (46) is accepted.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress, TextBox18.KeyPress, TextBox17.KeyPress, TextBox16.KeyPress, TextBox15.KeyPress, TextBox14.KeyPress, TextBox13.KeyPress, TextBox12.KeyPress, TextBox11.KeyPress, TextBox10.KeyPress, TextBox9.KeyPress, TextBox8.KeyPress, TextBox7.KeyPress, TextBox6.KeyPress, TextBox5.KeyPress, TextBox4.KeyPress, TextBox3.KeyPress, TextBox2.KeyPress, TextBox1.KeyPress

        If (e.KeyChar >= ChrW(Keys.Space) And e.KeyChar < "-"c) _
                Or e.KeyChar > ChrW(Keys.D9) _
                Or e.KeyChar = "/"c Then

            Beep()
            e.Handled = True

        End If

    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged


    End Sub

    ''' <summary>
    ''' Accepts an empty box or a whole number of 1 or more. Val reads only the leading number, so
    ''' "12abc" is checked as 12.
    ''' </summary>
    Private Sub TextBox19_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox19.Validating
        '初期値,整数のみ,範囲のチェック
        Const value1 As String = "不正な値です。初期値は、1 以上です。"
        Const value2 As String = "不正な値です。整数で入力してください。"

        If TextBox19.Text = "" Then Exit Sub

        ' For example, "0" or "-3" gives a value of 0 or less, so e.Cancel keeps the focus in the
        ' box until it is corrected.
        If Val(TextBox19.Text) <= 0 Then
            e.Cancel = True
            MsgBox(value1, MsgBoxStyle.Critical, Me.Text)
        End If
        ' Int drops the fraction, so "2.5" becomes 2, which is not equal to 2.5, and the box is
        ' rejected. This check runs independently of the first one, so "-1.5" fails both and shows
        ' two messages.
        If Val(TextBox19.Text) <> Int(Val(TextBox19.Text)) Then
            e.Cancel = True
            MsgBox(value2, MsgBoxStyle.Critical, Me.Text)
        End If

    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub
    ''' <summary>
    ''' Only a lower bound is applied. "0.5" is refused, while fractional values of 1 or more, such
    ''' as "1.5", are accepted.
    ''' </summary>
    Private Sub TextBox14_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox14.Validating
        '1以上の値であればOK
        Const value1 As String = "不正な値です。1 以上です。"

        If TextBox14.Text = "" Then Exit Sub

        If Val(TextBox14.Text) < 1 Then
            e.Cancel = True
            MsgBox(value1, MsgBoxStyle.Critical, Me.Text)
        End If

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' One handler covers seven angle boxes. It reads the text through the sender, so the same
    ''' check applies to whichever box is losing focus.
    ''' </summary>
    Private Sub TextBox10_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox10.Validating, TextBox11.Validating, TextBox12.Validating, TextBox13.Validating, TextBox15.Validating, TextBox17.Validating, TextBox18.Validating
        '-180≦の値≦180であればOK
        Const value1 As String = "不正な値です。-180≦角度≦180 です。"
        Dim EnterValue As String = DirectCast(sender, TextBox).Text

        If EnterValue = "" Then Exit Sub

        ' Both ends are inclusive: "180" and "-180" pass and "180.5" fails. Text with no leading
        ' number gives a Val of 0, so it passes.
        If Val(EnterValue) < -180 Or Val(EnterValue) > 180 Then
            e.Cancel = True
            MsgBox(value1, MsgBoxStyle.Critical, Me.Text)
        End If

    End Sub

    ''' <summary>
    ''' Shows ColorDialog1 once for all three colour buttons, then uses the sender's Name to decide
    ''' which swatch receives the colour: Button3 colours PictureBox3, Button4 colours PictureBox4
    ''' and Button5 colours PictureBox5.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click, Button4.Click, Button5.Click

        ' A cancelled dialog leaves the colour as it was.
        If ColorDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        Select Case DirectCast(sender, Button).Name

            Case Button3.Name '色選択ボタン
                PictureBox3.BackColor = ColorDialog1.Color

            Case Button4.Name '色選択ボタン
                PictureBox4.BackColor = ColorDialog1.Color

            Case Button5.Name '色選択ボタン
                PictureBox5.BackColor = ColorDialog1.Color

        End Select

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intFreeFileNo As Integer

        blnCheckState = True
        ' The second assignment wins, so blnCheckState is False when it is tested below and
        ' strFoldName is set by the Else branch.
        blnCheckState = False
        '差し込み用データの作成先
        If blnCheckState = True Then
            strFoldName = Chr(&H63) + Chr(&H3A) + Chr(&H5C) + Chr(&H6A) + Chr(&H77) + Chr(&H77) + Chr(&H5C) + Chr(&H74) + Chr(&H65) + Chr(&H73) + Chr(&H74) + Chr(&H5C) + _
            Chr(&H63) + Chr(&H72) + Chr(&H6F) + Chr(&H73) + Chr(&H73) + Chr(&H5C)
        Else
            strFoldName = ""
        End If

        'ファイルの存在チェック　チェックだけではなくtempの内容をこの時点で取得しておく構造要素として使う
        If CL.Jwc_Temp_Get(strFoldName + strFileName, 0) = False Then
            ' Reached when Jwc_Temp_Get returns False. Application.Exit only starts the shutdown,
            ' so Exit Sub is what stops Load_Setting and the file check below from running.
            MsgBox("正常に【 jwc_temp.txt 】が読込出来ません。" & vbCrLf & vbCrLf & "このまま続けることができません。", MsgBoxStyle.Critical, Me.Text)
            Application.Exit()
            Exit Sub
        End If

        '-------記憶ファイルの読み込み
        Load_Setting()
        '出寸法リストファイルの存在チェック
        intFreeFileNo = FreeFile()
        ' Czukei.dat is opened only to find out whether it exists. Nothing is read from it, and
        ' the outcome decides whether CheckBox9 can be used.
        Try
            ' Input mode with read access and shared mode opens an existing file without changing
            ' it and allows other readers.
            FileOpen(intFreeFileNo, strFoldName + "Czukei.dat", OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            CheckBox9.Enabled = True
        Catch ex As FileNotFoundException
            ' A missing file leaves CheckBox9 disabled. Its CheckBox18 and CheckBox27 children
            ' then stay in whatever state they had.
            CheckBox9.Enabled = False

        Finally
            ' Runs on both paths, so the file number taken from FreeFile is released after the
            ' check.
            FileClose(intFreeFileNo)
        End Try

    End Sub

    ''' <summary>
    ''' Turns an arc's start and end angles, in degrees, into a start angle and a sweep, both in
    ''' radians. The sweep is worked out first, from the start angle as it was given, because that
    ''' angle is changed afterwards.
    ''' </summary>
    Private Function ChangeGtoUdt_Circle(ByVal En As jwc_tenp_read.P_Enko) As jwc_tenp_read.P_Enko

        '扇形角度の処理
        If (En.dblE_kaku - En.dblS_kaku) >= 0 Then
            En.dblE_kaku = En.dblE_kaku - En.dblS_kaku

        ElseIf (En.dblE_kaku - En.dblS_kaku) < 0 Then
            ' A negative difference means the arc crosses 0 degrees. For example, start 300 and
            ' end 30 gives 30 - 300 = -270, and adding 360 gives a sweep of 90.
            En.dblE_kaku = 360 + En.dblE_kaku - En.dblS_kaku

        End If
        En.dblE_kaku = ChangeRadian(En.dblE_kaku)

        ' Moves start angles above 180 into the range -180 to 0. For example, 300 becomes -60 and
        ' then about -1.047 radians. A start of exactly 180 is left as it is.
        If En.dblS_kaku > 180 Then
            En.dblS_kaku = En.dblS_kaku - 360
        End If

        '始角度
        En.dblS_kaku = ChangeRadian(En.dblS_kaku)
        ' The tilt angle is only converted to radians. Its range is not changed.
        En.dblKatamuki = ChangeRadian(En.dblKatamuki)

        Return En
    End Function

    ''' <summary>
    ''' Degrees to radians using System.Math.PI; for example, 90 gives about 1.5708 and 180 gives
    ''' PI.
    ''' </summary>
    Private Function ChangeRadian(ByVal dblValu As Double) As Double
        Dim dblAns As Double

        dblAns = (dblValu * PI) / 180

        Return dblAns
    End Function

#End Region

End Class
