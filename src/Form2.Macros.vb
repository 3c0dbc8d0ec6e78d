' Lets the user pick macro text from labels and highlights macros inside rich text boxes. It also
' enables or disables input groups to match their check boxes. refLabel3 reads each group's check
' box, plus CheckBox9, and switches the matching labels, text boxes and one NumericUpDown on or
' off. Clicking a macro label passes that label's text to macroInsert and then calls checkText.
' setTextBackcolor runs setMacroBackcolor once for each macro label, including every label that
' has a click handler here, so each macro found in a RichTextBox gets a yellow background.
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox33 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox31 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox32 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox39 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox38 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox37 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox36 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Each check box from CheckBox31 to CheckBox40 controls one group of a label and two inputs.
    ''' An unchecked group has all three disabled, whatever CheckBox9 says. A checked group enables
    ''' the label and one input, and enables the other input only if CheckBox9 is also checked. For
    ''' example, CheckBox31 checked with CheckBox9 unchecked enables Label8 and TextBox5 but
    ''' disables TextBox11.
    ''' </summary>
    Private Sub refLabel3()
        If CheckBox31.Checked Then
            If CheckBox9.Checked Then
                TextBox11.Enabled = True
            Else
                TextBox11.Enabled = False
            End If
            Label8.Enabled = True
            TextBox5.Enabled = True
        Else
            TextBox11.Enabled = False
            Label8.Enabled = False
            TextBox5.Enabled = False
        End If
        If CheckBox32.Checked Then
            If CheckBox9.Checked Then
                TextBox12.Enabled = True
            Else
                TextBox12.Enabled = False
            End If
            Label9.Enabled = True
            TextBox6.Enabled = True
        Else
            TextBox12.Enabled = False
            Label9.Enabled = False
            TextBox6.Enabled = False
        End If

        If CheckBox33.Checked Then
            If CheckBox9.Checked Then
                TextBox16.Enabled = True
            Else
                TextBox16.Enabled = False
            End If
            Label19.Enabled = True
            TextBox15.Enabled = True
        Else
            TextBox16.Enabled = False
            Label19.Enabled = False
            TextBox15.Enabled = False
        End If
        If CheckBox34.Checked Then
            If CheckBox9.Checked Then
                TextBox14.Enabled = True
            Else
                TextBox14.Enabled = False
            End If
            Label17.Enabled = True
            TextBox13.Enabled = True
        Else
            TextBox14.Enabled = False
            Label17.Enabled = False
            TextBox13.Enabled = False
        End If
        If CheckBox35.Checked Then
            If CheckBox9.Checked Then
                TextBox3.Enabled = True
            Else
                TextBox3.Enabled = False
            End If
            Label24.Enabled = True
            TextBox4.Enabled = True
        Else
            TextBox3.Enabled = False
            Label24.Enabled = False
            TextBox4.Enabled = False
        End If

        ' The blocks do not depend on each other, so their order does not matter; a new group only
        ' needs its own block in the same pattern.
        If CheckBox36.Checked Then
            If CheckBox9.Checked Then
                TextBox7.Enabled = True
            Else
                TextBox7.Enabled = False
            End If
            Label25.Enabled = True
            TextBox17.Enabled = True
        Else
            TextBox7.Enabled = False
            Label25.Enabled = False
            TextBox17.Enabled = False
        End If
        If CheckBox37.Checked Then
            If CheckBox9.Checked Then
                TextBox19.Enabled = True
            Else
                TextBox19.Enabled = False
            End If
            Label29.Enabled = True
            TextBox18.Enabled = True
        Else
            TextBox19.Enabled = False
            Label29.Enabled = False
            TextBox18.Enabled = False
        End If
        If CheckBox38.Checked Then
            If CheckBox9.Checked Then
                TextBox39.Enabled = True
            Else
                TextBox39.Enabled = False
            End If
            Label65.Enabled = True
            TextBox38.Enabled = True
        Else
            TextBox39.Enabled = False
            Label65.Enabled = False
            TextBox38.Enabled = False
        End If
        If CheckBox39.Checked Then
            If CheckBox9.Checked Then
                TextBox40.Enabled = True
            Else
                TextBox40.Enabled = False
            End If
            Label27.Enabled = True
            TextBox41.Enabled = True
        Else
            TextBox40.Enabled = False
            Label27.Enabled = False
            TextBox41.Enabled = False
        End If
        ' This group's second input is NumericUpDown1 rather than a text box, but it follows the
        ' same enable rule.
        If CheckBox40.Checked Then
            If CheckBox9.Checked Then
                TextBox42.Enabled = True
            Else
                TextBox42.Enabled = False
            End If
            Label96.Enabled = True
            NumericUpDown1.Enabled = True
        Else
            TextBox42.Enabled = False
            Label96.Enabled = False
            NumericUpDown1.Enabled = False
        End If
        ' CheckBox10 and CheckBox11 follow only CheckBox9, with no group check box involved.
        If CheckBox9.Checked Then
            CheckBox10.Enabled = True
            CheckBox11.Enabled = True
        Else
            CheckBox10.Enabled = False
            CheckBox11.Enabled = False
        End If
        ' Repaints the form at once so the new enabled states show without waiting for the next
        ' paint.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Finds LabelText in the RichTextBox and paints it yellow, then leaves the caret just after it
    ''' with the earlier background color restored. Text typed there therefore does not pick up the
    ''' yellow. As a result, the user's caret and selection move to the end of the macro.
    ''' </summary>
    Private Function setMacroBackcolor(ByVal c As Control, LabelText As String) As String
        ' CType throws InvalidCastException if c is not a RichTextBox.
        Dim str As String = CType(c, RichTextBox).Text 'RichTextBox内文字列
        ' IndexOf uses the default culture-sensitive comparison and returns only the first match,
        ' so repeated copies of the same macro after the first are not highlighted.
        Dim idx As Integer = str.IndexOf(LabelText) 'LabelTextがRichTextBox内にすでに存在するか
        If idx >= 0 Then 'RichTextBox内にすでにマクロが存在する場合
            ' Reads the back color of the current selection before the selection moves, so it can
            ' be put back at the caret afterwards.
            Dim font As Color = CType(c, RichTextBox).SelectionBackColor
            CType(c, RichTextBox).Select(idx, 0) 'マクロの最初の文字にカーソルを合わせる
            CType(c, RichTextBox).SelectionLength = LabelText.Length 'マクロと同じ長さ分選択させる
            CType(c, RichTextBox).SelectionBackColor = Color.Yellow 'マクロを黄色にする
            ' Example: a macro at index 4 with length 6 colors characters 4 to 9, and the caret
            ' ends at index 10.
            idx = idx + LabelText.Length 'idxにマクロの長さを加える
            CType(c, RichTextBox).Select(idx, 0) 'マクロの最後の文字にカーソルを合わせる
            ' Applied to a zero-length selection, this sets the color used for text typed at the
            ' caret, not the color of any existing character.
            CType(c, RichTextBox).SelectionBackColor = font
        End If
        ' Always returns "1" whether or not a match was found; setTextBackcolor ignores the
        ' result.
        Return "1"
    End Function
    ''' <summary>
    ''' Each call looks for one label's text independently, so several different macros can be
    ''' highlighted in one pass. Calling it again repaints the same spans yellow.
    ''' </summary>
    Private Sub setTextBackcolor(ByVal c As Control)
        setMacroBackcolor(c, Label36.Text)
        setMacroBackcolor(c, Label37.Text)
        setMacroBackcolor(c, Label38.Text)
        setMacroBackcolor(c, Label39.Text)
        setMacroBackcolor(c, Label52.Text)
        setMacroBackcolor(c, Label53.Text)
        setMacroBackcolor(c, Label54.Text)
        setMacroBackcolor(c, Label93.Text)
        setMacroBackcolor(c, Label58.Text)
        setMacroBackcolor(c, Label59.Text)
        setMacroBackcolor(c, Label60.Text)
        setMacroBackcolor(c, Label61.Text)
        setMacroBackcolor(c, Label62.Text)
        setMacroBackcolor(c, Label63.Text)
        setMacroBackcolor(c, Label64.Text)
        setMacroBackcolor(c, Label94.Text)

        setMacroBackcolor(c, Label80.Text)
        setMacroBackcolor(c, Label81.Text)
        setMacroBackcolor(c, Label83.Text)
        setMacroBackcolor(c, Label84.Text)
        setMacroBackcolor(c, Label85.Text)
        setMacroBackcolor(c, Label86.Text)
        setMacroBackcolor(c, Label87.Text)
        setMacroBackcolor(c, Label88.Text)
        setMacroBackcolor(c, Label89.Text)
        setMacroBackcolor(c, Label90.Text)
        setMacroBackcolor(c, Label91.Text)
        setMacroBackcolor(c, Label92.Text)
    End Sub

    ''' <summary>
    ''' Both TextBox1 and TextBox2 recompute through refLabel1, so editing either one refreshes the
    ''' same state.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        refLabel1()
    End Sub


    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        refLabel1()
    End Sub

    ''' <summary>
    ''' Each macro label handler follows the same order: the label's text goes to macroInsert first,
    ''' and checkText runs after, on whatever state the insertion left.
    ''' </summary>
    Private Sub Label80_Click(sender As Object, e As EventArgs) Handles Label80.Click
        macroInsert(Label80.Text)
        checkText()
    End Sub

    Private Sub Label81_Click(sender As Object, e As EventArgs) Handles Label81.Click
        macroInsert(Label81.Text)
        checkText()
    End Sub

    Private Sub Label83_Click(sender As Object, e As EventArgs) Handles Label83.Click
        macroInsert(Label83.Text)
        checkText()
    End Sub

    Private Sub Label84_Click(sender As Object, e As EventArgs) Handles Label84.Click
        macroInsert(Label84.Text)
        checkText()
    End Sub

    Private Sub Label85_Click(sender As Object, e As EventArgs) Handles Label85.Click
        macroInsert(Label85.Text)
        checkText()
    End Sub

    Private Sub Label86_Click(sender As Object, e As EventArgs) Handles Label86.Click
        macroInsert(Label86.Text)
        checkText()
    End Sub

    Private Sub Label87_Click(sender As Object, e As EventArgs) Handles Label87.Click
        macroInsert(Label87.Text)
        checkText()
    End Sub

    Private Sub Label88_Click(sender As Object, e As EventArgs) Handles Label88.Click
        macroInsert(Label88.Text)
        checkText()
    End Sub

    Private Sub Label89_Click(sender As Object, e As EventArgs) Handles Label89.Click
        macroInsert(Label89.Text)
        checkText()
    End Sub

    Private Sub Label90_Click(sender As Object, e As EventArgs) Handles Label90.Click
        macroInsert(Label90.Text)
        checkText()
    End Sub

    Private Sub Label91_Click(sender As Object, e As EventArgs) Handles Label91.Click
        macroInsert(Label91.Text)
        checkText()
    End Sub

    Private Sub Label92_Click(sender As Object, e As EventArgs) Handles Label92.Click
        macroInsert(Label92.Text)
        checkText()
    End Sub

    ''' <summary>
    ''' Label93 and Label94 use the same two-step pattern and are also in the setTextBackcolor list.
    ''' </summary>
    Private Sub Label93_Click(sender As Object, e As EventArgs) Handles Label93.Click
        macroInsert(Label93.Text)
        checkText()
    End Sub

    Private Sub Label94_Click(sender As Object, e As EventArgs) Handles Label94.Click
        macroInsert(Label94.Text)
        checkText()
    End Sub
End Class
