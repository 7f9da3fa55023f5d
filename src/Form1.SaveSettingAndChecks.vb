' Saves the form's option controls to a text file, turns an arc record into its two end points,
' and checks the form's input before a run. Save_Setting writes a fixed sequence of check box
' states, combo box indexes and text box texts, one value per line, after a "cross" header.
' DataCheck fills strErrorMessage and reports a failure through intErrorNo, which is an index into
' that array. It returns True only after the mode selection, the per-shape inputs and the element
' counts in CL.JwcTempData all pass. CircleEdgePoints uses no form state and works in radians.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.Win32

Partial Public Class Form1
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Writes cross.dat in strFoldName and replaces any existing file, because the mode is
	''' OpenMode.Output. strFoldName is joined directly to the file name, so it must end with a path
	''' separator. The line order is the file format: a header, 50 check box states, 17 combo
	''' indexes, then 19 texts. Anything that reads the file must follow this order, and adding a
	''' control in the middle shifts every later line.
	''' </summary>
	Private Sub Save_Setting()
		Dim Ini_Filenum As Integer
		Dim Ex As Exception
		
		' FreeFile gives a file number that is not in use, so this handle does not collide with
		' other FileOpen handles.
		Ini_Filenum = FreeFile
		Try
			' LockWrite stops other processes from writing to the file while it is open.
			FileOpen(Ini_Filenum, strFoldName & "cross.dat", OpenMode.Output, OpenAccess.Default, OpenShare.LockWrite)
			
			PrintLine(Ini_Filenum, "cross")
            ' Each Boolean is written as its text, True or False, on its own line.
            PrintLine(Ini_Filenum, CheckBox1.Checked)
            PrintLine(Ini_Filenum, CheckBox2.Checked)
            PrintLine(Ini_Filenum, CheckBox3.Checked)
            PrintLine(Ini_Filenum, CheckBox4.Checked)
            PrintLine(Ini_Filenum, CheckBox5.Checked)
            PrintLine(Ini_Filenum, CheckBox6.Checked)
            PrintLine(Ini_Filenum, CheckBox7.Checked)
            PrintLine(Ini_Filenum, CheckBox8.Checked)
            PrintLine(Ini_Filenum, CheckBox9.Checked)
            PrintLine(Ini_Filenum, CheckBox10.Checked)
            PrintLine(Ini_Filenum, CheckBox11.Checked)
            PrintLine(Ini_Filenum, CheckBox12.Checked)
            PrintLine(Ini_Filenum, CheckBox13.Checked)
            PrintLine(Ini_Filenum, CheckBox14.Checked)
            PrintLine(Ini_Filenum, CheckBox15.Checked)
            PrintLine(Ini_Filenum, CheckBox16.Checked)
            PrintLine(Ini_Filenum, CheckBox17.Checked)
            PrintLine(Ini_Filenum, CheckBox18.Checked)
            PrintLine(Ini_Filenum, CheckBox19.Checked)
            PrintLine(Ini_Filenum, CheckBox20.Checked)
            PrintLine(Ini_Filenum, CheckBox21.Checked)
            PrintLine(Ini_Filenum, CheckBox22.Checked)
            PrintLine(Ini_Filenum, CheckBox23.Checked)
            PrintLine(Ini_Filenum, CheckBox24.Checked)
            PrintLine(Ini_Filenum, CheckBox25.Checked)
            PrintLine(Ini_Filenum, CheckBox26.Checked)
            PrintLine(Ini_Filenum, CheckBox27.Checked)
            PrintLine(Ini_Filenum, CheckBox28.Checked)
            PrintLine(Ini_Filenum, CheckBox29.Checked)
            PrintLine(Ini_Filenum, CheckBox30.Checked)
            PrintLine(Ini_Filenum, CheckBox31.Checked)
            PrintLine(Ini_Filenum, CheckBox32.Checked)
            PrintLine(Ini_Filenum, CheckBox33.Checked)
            PrintLine(Ini_Filenum, CheckBox34.Checked)
            PrintLine(Ini_Filenum, CheckBox35.Checked)
            PrintLine(Ini_Filenum, CheckBox36.Checked)
            PrintLine(Ini_Filenum, CheckBox37.Checked)
            PrintLine(Ini_Filenum, CheckBox38.Checked)
            PrintLine(Ini_Filenum, CheckBox39.Checked)
            PrintLine(Ini_Filenum, CheckBox40.Checked)
            PrintLine(Ini_Filenum, CheckBox41.Checked)
            PrintLine(Ini_Filenum, CheckBox42.Checked)
            PrintLine(Ini_Filenum, CheckBox43.Checked)
            PrintLine(Ini_Filenum, CheckBox44.Checked)
            PrintLine(Ini_Filenum, CheckBox45.Checked)
            PrintLine(Ini_Filenum, CheckBox46.Checked)
            ' CheckBox47, 51 and 52 are not saved: the sequence jumps from 46 to 48 and from 50 to
            ' 53.
            PrintLine(Ini_Filenum, CheckBox48.Checked)
            PrintLine(Ini_Filenum, CheckBox49.Checked)
            PrintLine(Ini_Filenum, CheckBox50.Checked)
            PrintLine(Ini_Filenum, CheckBox53.Checked)
            ' SelectedIndex is saved as a number, which is -1 when nothing is selected.
            PrintLine(Ini_Filenum, ComboBox1.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox2.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox3.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox4.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox5.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox6.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox7.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox8.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox9.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox10.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox11.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox12.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox13.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox14.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox15.SelectedIndex)
            PrintLine(Ini_Filenum, ComboBox16.SelectedIndex)
            ' ComboBox17 is not saved.
            PrintLine(Ini_Filenum, ComboBox18.SelectedIndex)
            ' Texts are written unchanged, so a text that contains a line break takes more than
            ' one line and moves every value after it.
            PrintLine(Ini_Filenum, TextBox1.Text)
            PrintLine(Ini_Filenum, TextBox2.Text)
            PrintLine(Ini_Filenum, TextBox3.Text)
            PrintLine(Ini_Filenum, TextBox4.Text)
            PrintLine(Ini_Filenum, TextBox5.Text)
            PrintLine(Ini_Filenum, TextBox6.Text)
            PrintLine(Ini_Filenum, TextBox7.Text)
            PrintLine(Ini_Filenum, TextBox8.Text)
            PrintLine(Ini_Filenum, TextBox9.Text)
            PrintLine(Ini_Filenum, TextBox10.Text)
            PrintLine(Ini_Filenum, TextBox11.Text)
            PrintLine(Ini_Filenum, TextBox12.Text)
            PrintLine(Ini_Filenum, TextBox13.Text)
            PrintLine(Ini_Filenum, TextBox14.Text)
            PrintLine(Ini_Filenum, TextBox15.Text)
            PrintLine(Ini_Filenum, TextBox16.Text)
            PrintLine(Ini_Filenum, TextBox17.Text)
            PrintLine(Ini_Filenum, TextBox18.Text)
            PrintLine(Ini_Filenum, TextBox19.Text)
			
			
		Catch Ex
			' Any I/O error is shown with the form's title as the caption, and nothing more is
			' written. Exit Sub still runs the Finally block.
			MessageBox.Show(Ex.Message, Me.Text)
			Exit Sub
		Finally
			' FileClose with no argument closes every file opened through FileOpen, not only
			' Ini_Filenum.
			FileClose()
		End Try
		
	End Sub
	
	'円の円弧データを2点に分解する関数*
	Public Function CircleEdgePoints(ByRef Circle As jwc_tenp_read.P_Enko) As Point2()
		' Returns two points: index 0 at the start angle and index 1 at the end angle. dblE_kaku
		' is the sweep added to the start, and dblHenpei scales the Y semi-axis, so the curve can
		' be an ellipse. Angle is Single, so both angles are rounded to single precision before
		' Sin and Cos. Example: center (5,5), radius 10, dblHenpei 1, tilt 0, start 0 and sweep
		' π/2 give (15,5) and (5,15).
		Dim Angle(1) As Single
		Dim CosKatamuki, SinKatamuki As Double
		Dim XBunkai, YBunkai As Double
		Dim i As Integer
		Dim Result(1) As Point2
		
		'データをAngleに代入
		Angle(0) = Circle.dblS_kaku '開始角
		Angle(1) = Angle(0) + Circle.dblE_kaku '終了角
		'円の傾き角の計算
		SinKatamuki = System.Math.Sin(Circle.dblKatamuki)
		' The sine and cosine of the tilt are computed once and reused for both points.
		CosKatamuki = System.Math.Cos(Circle.dblKatamuki)
		
		For i = 0 To 1
			'円の平行時の座標を求める
			XBunkai = Circle.dblHankei * (System.Math.Cos(Angle(i)))
			' This is the point on the untilted ellipse centered at the origin, before rotation
			' and translation.
			YBunkai = Circle.dblHankei * Circle.dblHenpei * (System.Math.Sin(Angle(i)))
			'得られた座標を傾き角分だけ原点から移動して得られた原点を中心に回転し、最後にその原点から移動する
			Result(i).dblX = (XBunkai * CosKatamuki - YBunkai * SinKatamuki) + Circle.dblX1
			Result(i).dblY = (XBunkai * SinKatamuki + YBunkai * CosKatamuki) + Circle.dblY1
		Next 
		
		CircleEdgePoints = Result
		
	End Function
	'基本図形該当データが入力されているかチェッククラス*
	Private Function DataCheck() As Boolean
		
		' On False, intErrorNo holds the strErrorMessage index the caller should show, or -1 when
		' this function has already shown its own message box. In the input checks, focus is also
		' moved to the control at fault. On True, intErrorNo is -1. bolCheck starts as False by
		' default.
		Dim bolCheck As Boolean
		Dim bolMarkCheck As Boolean
		
		'初期化
		bolMarkCheck = False
		DataCheck = False
		
		'エラーメッセージ
		strErrorMessage(0) = "交点、端点の指定がありません。"
		' The array is refilled on every call; indexes 0 to 10 match the intErrorNo values set
		' below.
		strErrorMessage(1) = "色が選択されていません。"
		strErrorMessage(2) = "線種が選択されていません。"
		strErrorMessage(3) = "値の指定がありません。"
		strErrorMessage(4) = "角度の指定がありません。"
		strErrorMessage(5) = "不正な値です。-180≦角度≦180 です。"
		strErrorMessage(6) = "塗潰し色が選択されていません。"
		strErrorMessage(7) = "文字列が指定されていません。"
		strErrorMessage(8) = "連番初期値が指定されていません。"
		strErrorMessage(9) = "連番増減値が指定されていません。"
		strErrorMessage(10) = "要素が選択されていません。"
		'始端、終端に要素を選択しているか*
		Select Case True
			' Select Case True runs the first case whose expression is True. Both cases only set
			' bolCheck, so any one of these six boxes passes this check.
			Case CheckBox34.Checked, CheckBox35.Checked, CheckBox36.Checked
				bolCheck = True
			Case CheckBox41.Checked, CheckBox43.Checked, CheckBox47.Checked
				bolCheck = True
		End Select
		If bolCheck = False Then
			intErrorNo = 0
			Exit Function
		End If
		'図面が選択されているか*
		Select Case True
			Case CheckBox1.Checked, CheckBox2.Checked, CheckBox3.Checked, CheckBox4.Checked, CheckBox5.Checked, CheckBox6.Checked, CheckBox7.Checked, CheckBox8.Checked, CheckBox9.Checked
				bolMarkCheck = True
			Case Else
		End Select
		' Error 10 is used when none of CheckBox1 to CheckBox9 is checked.
		If bolMarkCheck = False Then
			intErrorNo = 10
			Exit Function
		End If
		'選択されている場合データが入っているか確認するクラス*
		Select Case True
			' Only the first checked box among CheckBox1 to CheckBox9 is checked and counted,
			' because Select Case True leaves after the first True case. The same holds for the
			' option boxes inside each group. lngPgCount is raised before the inputs are checked,
			' so it also grows when a check fails.
			Case CheckBox1.Checked '直線
				lngPgCount = lngPgCount + 1
				Select Case True
					Case CheckBox10.Checked
						' An index of -1 means no item is chosen; error 1 is the missing color
						' message.
						If ComboBox1.SelectedIndex = -1 Then
							intErrorNo = 1
							ComboBox1.Focus()
							Exit Function
						End If
					Case CheckBox19.Checked
						If ComboBox10.SelectedIndex = -1 Then
							intErrorNo = 2
							ComboBox10.Focus()
							Exit Function
						End If
					Case CheckBox28.Checked
						' Val returns 0 for empty or non-numeric text as well as for "0", so all
						' of these give error 3.
						If Val(TextBox1.Text) = 0 Then
							intErrorNo = 3
							TextBox1.Focus()
							Exit Function
						End If
					Case CheckBox37.Checked
						' An empty angle gives error 4. Otherwise Val must be within -180 to 180
						' inclusive, so 180 passes and 181 or -200 gives error 5. Non-numeric text
						' reads as 0 and passes.
						If TextBox10.Text = "" Then
							intErrorNo = 4
							TextBox10.Focus()
							Exit Function
						End If
						If Val(TextBox10.Text) < -180 Or Val(TextBox10.Text) > 180 Then
							intErrorNo = 5
							TextBox10.Focus()
							Exit Function
						End If
				End Select
			Case CheckBox2.Checked
				lngPgCount = lngPgCount + 1
				Select Case True
					Case CheckBox11.Checked
						If ComboBox2.SelectedIndex = -1 Then
							intErrorNo = 1
							ComboBox2.Focus()
							Exit Function
						End If
					Case CheckBox20.Checked
						If ComboBox11.SelectedIndex = -1 Then
							intErrorNo = 2
							ComboBox11.Focus()
							Exit Function
						End If
					Case CheckBox29.Checked
						If Val(TextBox2.Text) = 0 Then
							intErrorNo = 3
							TextBox2.Focus()
							Exit Function
						End If
					Case CheckBox38.Checked
						If TextBox11.Text = "" Then
							intErrorNo = 4
							TextBox11.Focus()
							Exit Function
						End If
						If Val(TextBox11.Text) < -180 Or Val(TextBox11.Text) > 180 Then
							intErrorNo = 5
							TextBox11.Focus()
							Exit Function
						End If
				End Select
			Case CheckBox3.Checked
				lngPgCount = lngPgCount + 1
				Select Case True
					Case CheckBox12.Checked
						If ComboBox3.SelectedIndex = -1 Then
							intErrorNo = 1
							ComboBox3.Focus()
							Exit Function
						End If
					Case CheckBox21.Checked
						If ComboBox12.SelectedIndex = -1 Then
							intErrorNo = 2
							ComboBox12.Focus()
							Exit Function
						End If
					Case CheckBox30.Checked
						If Val(TextBox3.Text) = 0 Then
							intErrorNo = 3
							TextBox3.Focus()
							Exit Function
						End If
					Case CheckBox39.Checked
						If TextBox12.Text = "" Then
							intErrorNo = 4
							TextBox12.Focus()
							Exit Function
						End If
						If Val(TextBox12.Text) < -180 Or Val(TextBox12.Text) > 180 Then
							intErrorNo = 5
							TextBox12.Focus()
							Exit Function
						End If
					Case CheckBox48.Checked
						' The fill color counts as unset while the picture box still has the
						' system Control color. Focus goes to Button3, not to the picture box.
						If PictureBox3.BackColor = System.Drawing.SystemColors.Control Then
							intErrorNo = 6
							Button3.Focus()
							Exit Function
						End If
				End Select
			Case CheckBox4.Checked
				lngPgCount = lngPgCount + 1
				Select Case True
					Case CheckBox13.Checked
						If ComboBox4.SelectedIndex = -1 Then
							intErrorNo = 1
							ComboBox4.Focus()
							Exit Function
						End If
					Case CheckBox22.Checked
						If ComboBox13.SelectedIndex = -1 Then
							intErrorNo = 2
							ComboBox13.Focus()
							Exit Function
						End If
					Case CheckBox31.Checked
						If Val(TextBox4.Text) = 0 Then
							intErrorNo = 3
							TextBox4.Focus()
							Exit Function
						End If
					Case CheckBox40.Checked
						If TextBox13.Text = "" Then
							intErrorNo = 4
							TextBox13.Focus()
							Exit Function
						End If
						If Val(TextBox13.Text) < -180 Or Val(TextBox13.Text) > 180 Then
							intErrorNo = 5
							TextBox13.Focus()
							Exit Function
						End If
					Case CheckBox49.Checked
						If PictureBox4.BackColor = System.Drawing.SystemColors.Control Then
							intErrorNo = 6
							Button4.Focus()
							Exit Function
						End If
				End Select
			Case CheckBox5.Checked
				lngPgCount = lngPgCount + 1
				Select Case True
					Case CheckBox14.Checked
						If ComboBox5.SelectedIndex = -1 Then
							intErrorNo = 1
							ComboBox5.Focus()
							Exit Function
						End If
					Case CheckBox23.Checked
						If ComboBox14.SelectedIndex = -1 Then
							intErrorNo = 2
							ComboBox14.Focus()
							Exit Function
						End If
					Case CheckBox32.Checked
						If Val(TextBox5.Text) = 0 Then
							intErrorNo = 3
							TextBox5.Focus()
							Exit Function
						End If
					Case CheckBox50.Checked
						' The same fill check applies to PictureBox5, with error 6 and focus on
						' Button5; this group has no angle check.
						If PictureBox5.BackColor = System.Drawing.SystemColors.Control Then
							intErrorNo = 6
							Button5.Focus()
							Exit Function
						End If
				End Select
			Case CheckBox6.Checked
				lngPgCount = lngPgCount + 1
				Select Case True
					Case CheckBox15.Checked
						If ComboBox6.SelectedIndex = -1 Then
							intErrorNo = 1
							ComboBox6.Focus()
							Exit Function
						End If
					Case CheckBox24.Checked
						If ComboBox15.SelectedIndex = -1 Then
							intErrorNo = 2
							ComboBox15.Focus()
							Exit Function
						End If
					Case CheckBox33.Checked
						If Val(TextBox6.Text) = 0 Then
							intErrorNo = 3
							TextBox6.Focus()
							Exit Function
						End If
					Case CheckBox42.Checked
						If TextBox15.Text = "" Then
							intErrorNo = 4
							TextBox15.Focus()
							Exit Function
						End If
						If Val(TextBox15.Text) < -180 Or Val(TextBox15.Text) > 180 Then
							intErrorNo = 5
							TextBox15.Focus()
							Exit Function
						End If
				End Select
			Case CheckBox7.Checked '座標点
				lngPgCount = lngPgCount + 1
				Select Case True
					Case CheckBox16.Checked
						' This group checks only the color selection.
						If ComboBox7.SelectedIndex = -1 Then
							intErrorNo = 1
							ComboBox7.Focus()
							Exit Function
						End If
				End Select
			Case CheckBox8.Checked
				lngPgCount = lngPgCount + 1
				Select Case True
					Case CheckBox17.Checked
						If ComboBox8.SelectedIndex = -1 Then
							intErrorNo = 1
							ComboBox8.Focus()
							Exit Function
						End If
					Case CheckBox26.Checked
						' Error 7 means no text was given.
						If TextBox8.Text = "" Then
							intErrorNo = 7
							TextBox8.Focus()
							Exit Function
						End If
					Case CheckBox44.Checked
						If TextBox17.Text = "" Then
							intErrorNo = 4
							TextBox17.Focus()
							Exit Function
						End If
						If Val(TextBox17.Text) < -180 Or Val(TextBox17.Text) > 180 Then
							intErrorNo = 5
							TextBox17.Focus()
							Exit Function
						End If
					Case CheckBox53.Checked
						' The start value in TextBox19 (error 8) and the step in TextBox7 (error
						' 9) must both be non-zero when read with Val, so 0 is rejected as well as
						' empty text.
						If Val(TextBox19.Text) = 0 Then
							intErrorNo = 8
							TextBox19.Focus()
							Exit Function
						End If
						If Val(TextBox7.Text) = 0 Then
							intErrorNo = 9
							TextBox7.Focus()
							Exit Function
						End If
				End Select
			Case CheckBox9.Checked
				lngPgCount = lngPgCount + 1
				Select Case True
					Case CheckBox18.Checked
						If ComboBox9.SelectedIndex = -1 Then
							intErrorNo = 1
							ComboBox9.Focus()
							Exit Function
						End If
					Case CheckBox27.Checked
						' This group takes its line type from ComboBox18 and has no value or angle
						' check.
						If ComboBox18.SelectedIndex = -1 Then
							intErrorNo = 2
							ComboBox18.Focus()
							Exit Function
						End If
				End Select
		End Select
		
		' The element checks below show their own message, so -1 tells the caller to show no
		' other.
		intErrorNo = -1
		' CheckBox41 and CheckBox35 are handled as alternatives: when 41 is checked, 35 is not
		' looked at. 41 needs an upper bound above 0 and 35 needs one above 1.
		If CheckBox41.Checked = True Then
			' These element checks treat UBound 0 as no elements and 1 as a single element.
			If VB.UBound(CL.JwcTempData.SudtSen) <= 0 Then
				MsgBox("直線がありません。", MsgBoxStyle.Critical, Me.Text)
				Return False
			End If
		ElseIf CheckBox35.Checked = True Then 
			If VB.UBound(CL.JwcTempData.SudtSen) <= 1 Then
				MsgBox("直線の交点を構成する要素がありません。", MsgBoxStyle.Critical, Me.Text)
				Return False
			End If
		End If
		
		' When CheckBox43 is checked, the checks for 34 and 36 are skipped.
		If CheckBox43.Checked = True Then
			If VB.UBound(CL.JwcTempData.SudtEnko) <= 0 Then
				MsgBox("円、円弧がありません。", MsgBoxStyle.Critical, Me.Text)
				Return False
			End If
		Else
			If CheckBox34.Checked = True Then
				' Only these three pairs of upper bounds (lines, arcs) are rejected: (0,0), (1,0)
				' and (0,1). Any other pair goes on, for example (1,1) or any pair where either
				' bound is 2 or more.
				If VB.UBound(CL.JwcTempData.SudtSen) = 0 And VB.UBound(CL.JwcTempData.SudtEnko) = 0 Then
					MsgBox("直線と円、円弧の交点を構成する要素がありません。", MsgBoxStyle.Critical, Me.Text)
					Return False
				ElseIf VB.UBound(CL.JwcTempData.SudtSen) = 1 And VB.UBound(CL.JwcTempData.SudtEnko) = 0 Then 
					MsgBox("直線と円、円弧の交点を構成する要素がありません。", MsgBoxStyle.Critical, Me.Text)
					Return False
				ElseIf VB.UBound(CL.JwcTempData.SudtSen) = 0 And VB.UBound(CL.JwcTempData.SudtEnko) = 1 Then 
					MsgBox("直線と円、円弧の交点を構成する要素がありません。", MsgBoxStyle.Critical, Me.Text)
					Return False
				End If
			End If
			
			If CheckBox36.Checked = True Then
				' The circle-to-circle intersection needs an upper bound above 1, so a single
				' circle or arc is rejected.
				If VB.UBound(CL.JwcTempData.SudtEnko) <= 1 Then
					MsgBox("円、円弧と円、円弧の交点を構成する要素がありません。", MsgBoxStyle.Critical, Me.Text)
					Return False
				End If
			End If
		End If
		
		' This line is reached only when every check above has passed, and intErrorNo is already
		' -1.
		DataCheck = True
		
	End Function
	
End Class
