' Defines the Point2 coordinate record and makes CheckBox9 a master switch for four dependent
' check boxes, which are enabled only while it is checked.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Structure Point2
        Public dblX As Double
        Public dblY As Double
        Public shtInfomation As Short
    End Structure


    Private Sub CheckBox9_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = True Then
            CheckBox18.Enabled = True
            CheckBox27.Enabled = True
            CheckBox45.Enabled = True
            CheckBox46.Enabled = True
        Else
            ' Turning the master off also clears each dependent box, so no option stays selected
            ' while it cannot be changed; re-checking the master leaves them unchecked.
            CheckBox18.Enabled = False
            CheckBox18.Checked = False
            CheckBox27.Enabled = False
            CheckBox27.Checked = False
            CheckBox45.Enabled = False
            CheckBox45.Checked = False
            CheckBox46.Enabled = False
            CheckBox46.Checked = False
        End If
    End Sub
End Class
