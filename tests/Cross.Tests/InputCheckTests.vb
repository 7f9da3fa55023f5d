Imports System.ComponentModel
Imports System.Reflection
Imports Cross

' Job 18: what 実行 refuses, and the key filter and range checks of the boxes.
Public Class InputCheckTests

    ''' <summary>
    ''' The test builds a host with the given selection, or the two crossing lines, and applies the
    ''' setup before pressing 実行. It then requires that no temp.txt was written and the window stays
    ''' open, and returns the message boxes shown.
    ''' </summary>
    Private Shared Function Refused(setup As Action(Of Form1), Optional selection As String = Nothing) As List(Of String)
        Using host As New Host(If(selection, Host.Crossing))
            Dim form = host.Start()
            setup(form)
            Assert.Null(host.Run(form))
            Assert.False(form.IsDisposed)
            Return host.Messages
        End Using
    End Function

    <Fact>
    Public Sub EachMissingInputHasItsOwnMessageAndWritesNothing()
        ' Each setup leaves exactly one required input missing, so the expected list holds a
        ' single message, showing that 実行 stops at the first refusal.
        Assert.Equal({"交点、端点の指定がありません。"}, Refused(Sub(f) f.CheckBox1.Checked = True))
        Assert.Equal({"要素が選択されていません。"}, Refused(Sub(f) f.CheckBox35.Checked = True))
        Assert.Equal({"色が選択されていません。"}, Refused(Sub(f)
                                                         f.CheckBox35.Checked = True : f.CheckBox1.Checked = True
                                                         f.CheckBox10.Checked = True
                                                     End Sub))
        Assert.Equal({"線種が選択されていません。"}, Refused(Sub(f)
                                                          f.CheckBox35.Checked = True : f.CheckBox9.Checked = True
                                                          f.CheckBox27.Checked = True
                                                      End Sub))
        Assert.Equal({"値の指定がありません。"}, Refused(Sub(f)
                                                        f.CheckBox35.Checked = True : f.CheckBox2.Checked = True
                                                        f.CheckBox29.Checked = True
                                                    End Sub))
        Assert.Equal({"角度の指定がありません。"}, Refused(Sub(f)
                                                         f.CheckBox35.Checked = True : f.CheckBox4.Checked = True
                                                         f.CheckBox40.Checked = True
                                                     End Sub))
        ' 181 is one past the upper bound of the -180 to 180 angle range.
        Assert.Equal({"不正な値です。-180≦角度≦180 です。"}, Refused(Sub(f)
                                                                  f.CheckBox35.Checked = True : f.CheckBox3.Checked = True
                                                                  f.CheckBox39.Checked = True : f.TextBox12.Text = "181"
                                                              End Sub))
        Assert.Equal({"塗潰し色が選択されていません。"}, Refused(Sub(f)
                                                            f.CheckBox35.Checked = True : f.CheckBox5.Checked = True
                                                            f.CheckBox50.Checked = True
                                                        End Sub))
        Assert.Equal({"文字列が指定されていません。"}, Refused(Sub(f)
                                                           f.CheckBox35.Checked = True : f.CheckBox8.Checked = True
                                                           f.CheckBox26.Checked = True
                                                       End Sub))
        ' With only the increment box filled, the missing initial value is what gets reported.
        Assert.Equal({"連番初期値が指定されていません。"}, Refused(Sub(f)
                                                             f.CheckBox35.Checked = True : f.CheckBox8.Checked = True
                                                             f.CheckBox53.Checked = True : f.TextBox7.Text = "1"
                                                         End Sub))
        ' The reverse case: only the initial value is filled, so the increment is reported.
        Assert.Equal({"連番増減値が指定されていません。"}, Refused(Sub(f)
                                                             f.CheckBox35.Checked = True : f.CheckBox8.Checked = True
                                                             f.CheckBox53.Checked = True : f.TextBox19.Text = "1"
                                                         End Sub))
    End Sub

    <Fact>
    Public Sub TooFewElementsForTheSourceGiveOnlyTheirOwnMessage()
        ' tooFew ticks the source box, found by name anywhere on the form, together with the same
        ' three other inputs each time. It uses a selection that lacks the element kind that
        ' source needs.
        Dim tooFew = Function(source As String, selection As String)
                         Return Refused(Sub(f)
                                            DirectCast(f.Controls.Find(source, True)(0), CheckBox).Checked = True
                                            f.CheckBox1.Checked = True : f.CheckBox28.Checked = True : f.TextBox1.Text = "2"
                                        End Sub, Host.Selection(selection))
                     End Function
        ' A selection with only a circle gives no straight line to work from.
        Assert.Equal({"直線がありません。"}, tooFew("CheckBox41", "ci 0 0 5"))
        ' A single line cannot form a line-to-line intersection.
        Assert.Equal({"直線の交点を構成する要素がありません。"}, tooFew("CheckBox35", " 0 0 20 20"))
        Assert.Equal({"円、円弧がありません。"}, tooFew("CheckBox43", " 0 0 20 20"))
        Assert.Equal({"直線と円、円弧の交点を構成する要素がありません。"}, tooFew("CheckBox34", " 0 0 20 20"))
        Assert.Equal({"円、円弧と円、円弧の交点を構成する要素がありません。"}, tooFew("CheckBox36", "ci 0 0 5"))
    End Sub

    <Fact>
    Public Sub BoxesTakeOnlyNumberKeysAndCheckTheirRanges()
        Using host As New Host(Host.Crossing)
            Dim form = host.Start()
            ' The protected handlers are invoked through reflection, so key filtering and
            ' validation run without a real keyboard or focus change.
            Dim onKeyPress = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim onValidating = GetType(Control).GetMethod("OnValidating", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim typed = Function(key As Char)
                            Dim e As New KeyPressEventArgs(key)
                            onKeyPress.Invoke(form.TextBox1, {e})
                            ' A key counts as accepted when the handler leaves it unhandled.
                            Return Not e.Handled
                        End Function
            Dim valid = Function(box As TextBox, text As String)
                            box.Text = text
                            Dim e As New CancelEventArgs
                            onValidating.Invoke(box, {e})
                            Return Not e.Cancel
                        End Function

            ' Digits, minus, point and backspace pass, while a letter, plus and slash are refused.
            Assert.Equal({True, True, True, True, False, False, False}, ("7-." & ChrW(8) & "a+/").Select(typed))
            ' An empty box passes, but 180.5 lies outside the range and shows the angle message.
            Assert.Equal({True, True, False}, {valid(form.TextBox10, "-180"), valid(form.TextBox10, ""), valid(form.TextBox10, "180.5")})
            ' In TextBox19, 0 is refused as below 1 and 2.5 as not a whole number, each with its
            ' own message.
            Assert.Equal({True, False, False}, {valid(form.TextBox19, "3"), valid(form.TextBox19, "0"), valid(form.TextBox19, "2.5")})
            Assert.Equal({True, False}, {valid(form.TextBox14, "1"), valid(form.TextBox14, "0.9")})
            ' A negative increment is allowed, but text that is not a number is not.
            Assert.Equal({True, False}, {valid(form.TextBox7, "-2"), valid(form.TextBox7, "abc")})
            ' Five values are rejected across the checks above and each shows exactly one message,
            ' in the order the checks ran. The accepted values show none.
            Assert.Equal({"不正な値です。-180≦角度≦180 です。", "不正な値です。初期値は、1 以上です。", "不正な値です。整数で入力してください。",
                          "不正な値です。1 以上です。", "増減値が不正です。"}, host.Messages)
        End Using
    End Sub
End Class
