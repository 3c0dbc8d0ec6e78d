''' <summary>
''' Edits a list of up to eight default QSL letter strings kept on Form1. Load fills ListBox1 from
''' f1.defaultQslLettersList and selects the last entry. The buttons move the selection, delete the
''' selected entry, or add TextBox1's text. Save joins the entries with commas and splits them back
''' into the Form1 array, while Cancel closes without writing it. Geometry is stored on Form1 but
''' measured from the owning Form2, which must itself be owned by Form1.
''' </summary>
Public Class Form8

    Dim f1 As Form1
    Dim f2 As Form2

    Private Sub Form8_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' This form is owned by a Form2, whose owner is the Form1 that holds the settings.
        f2 = Owner
        f1 = f2.Owner

        Me.Left = f2.Left + Convert.ToInt32(f1.DefaultQslLettersLeft)
        Me.Top = f2.Top + Convert.ToInt32(f1.DefaultQslLettersTop)
        Me.Width = Convert.ToInt32(f1.DefaultQslLettersWidth)
        Me.Height = Convert.ToInt32(f1.DefaultQslLettersHeight)

        ' For "ListBox1_selectChanged" Disabled
        ListBox1.Enabled = False

        ' Update
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(f1.defaultQslLettersList)
        Dim itemCount As Integer = ListBox1.Items.Count
        ' The last entry starts out selected, and TextBox1 shows the current default letter
        ' string.
        ListBox1.SetSelected(itemCount - 1, True)
        TextBox1.Text = f1.defaultQslLetters

    End Sub

    Private Sub Form8_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        f2 = Owner

        f1.DefaultQslLettersLeft = Convert.ToString(Me.Left - f2.Left)
        f1.DefaultQslLettersTop = Convert.ToString(Me.Top - f2.Top)
        f1.DefaultQslLettersWidth = Convert.ToString(Me.Width)
        f1.DefaultQslLettersHeight = Convert.ToString(Me.Height)

    End Sub

    ' Button1 = Up (selected Item)
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim j As Integer = 0

        ' Up and Down move only the selection, not the entry, so the list order never changes
        ' here.
        j = ListBox1.SelectedIndex ' Get Selected Index
        If j > 0 Then
            ListBox1.SelectedIndex = j - 1
        End If

    End Sub

    ' Button2 = Delete (selected Item)
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim i As Integer = 0
        Dim itemCount As Integer = 0
        Dim deletedIndex As Integer = 0
        ' This holds a copy of the list items while the selected entry is removed.
        Dim strList(16) As String


        itemCount = ListBox1.Items.Count
        If itemCount > 0 Then

            '### Copy Array
            deletedIndex = ListBox1.SelectedIndex ' Get Selected Index
            ' This reads each item by selecting it, so the selection is saved first in deletedIndex.
            For i = 0 To (itemCount - 1) ' Array Copy 
                ListBox1.SelectedIndex = i
                strList(i) = ListBox1.SelectedItem
            Next

            ' Each later entry shifts one slot left over the deleted one; with A,B,C and B deleted
            ' the array becomes A,C,Nothing.
            For i = deletedIndex To (itemCount - 1)
                strList(i) = strList(i + 1)
            Next
            ' A For loop exits with its counter one past the end, so itemCount keeps the original
            ' count, and the rebuild loop below adds count minus one entries (A and C in the
            ' example).
            itemCount = i

            '### Clone Items
            ListBox1.Items.Clear()
            For i = 0 To (itemCount - 2) ' Array Copy 
                ListBox1.Items.Add(strList(i))
            Next

            ' The selection moves to the entry before the deleted one, and deleting the first
            ' entry selects the new first entry.
            If deletedIndex = 0 Then
                deletedIndex = 1
            End If

            ' A count above one means at least one entry is left to select.
            If itemCount > 1 Then
                ListBox1.SelectedIndex = deletedIndex - 1
            End If

        End If

    End Sub

    ' Button3 = Down (selected Item)
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim i As Integer = 0
        Dim itemCount As Integer = 0

        itemCount = ListBox1.Items.Count
        i = ListBox1.SelectedIndex ' Get Selected Index
        ' With no selection the index is -1, so Down selects the first entry when the list is not
        ' empty.
        If i < itemCount - 1 Then
            ListBox1.SelectedIndex = i + 1
        End If

    End Sub

    ' Button4 = Add (to ListBox1)
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim itemCount As Integer = 0

        ' The limit of eight matches the Split limit in Save.
        If ListBox1.Items.Count < 8 Then
            ' A single empty entry is treated as a placeholder and cleared, so the new text does
            ' not sit beside a blank.
            If ListBox1.Items.Count = 1 Then
                ListBox1.SelectedIndex = 0
                If ListBox1.SelectedItem = "" Then
                    ListBox1.Items.Clear()
                End If
            End If

            ListBox1.Items.Add(TextBox1.Text) ' Add ListBox
            itemCount = ListBox1.Items.Count
            ListBox1.SetSelected(itemCount - 1, True)

            ' When the new text is the only entry, it also becomes the current default.
            If ListBox1.Items.Count = 1 Then
                f1.defaultQslLetters = TextBox1.Text
            End If

        End If

    End Sub

    ' Button5 = Save
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Dim i As Integer = 0
        Dim itemCount As Integer = 0
        Dim defaultQslLetters As String = ""

        itemCount = ListBox1.Items.Count
        If itemCount > 0 Then

            ' Entries are read by selecting each one in turn; A,B,C gives "A,B,C".
            ListBox1.SelectedIndex = i
            defaultQslLetters = ListBox1.SelectedItem

            If itemCount > 1 Then
                For i = 1 To (itemCount - 1)
                    ListBox1.SelectedIndex = i
                    defaultQslLetters = defaultQslLetters + "," + ListBox1.SelectedItem
                Next i
            End If

        End If

        ' Split returns at most eight parts, and an entry holding a comma becomes two. An empty
        ' list gives a one-element array containing "", which Add later treats as the placeholder.
        f1.defaultQslLettersList = Split(defaultQslLetters, ",", 8)

        ' Closing fires FormClosing, which saves the geometry as offsets from Form2.
        Me.Close()

    End Sub

    ' Button6 = Cancel
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        ' Cancel leaves the Form1 list untouched, although the geometry is still saved on close.
        Me.Close()

    End Sub

    Private Sub ListBox1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles ListBox1.DrawItem

        ' Unselected entries are drawn in black and selected ones in the supplied fore colour. An
        ' index of -1 means there is no item, so only the background and focus rectangle are
        ' drawn.
        e.DrawBackground()
        If e.Index > -1 Then
            Dim br As Brush = Nothing
            If (e.State And DrawItemState.Selected) <> DrawItemState.Selected Then
                br = New SolidBrush(Color.Black)
            Else
                br = New SolidBrush(e.ForeColor)
            End If
            Dim item As String = CType(sender, ListBox).Items(e.Index).ToString
            e.Graphics.DrawString(item,
                                  e.Font,
                                  br,
                                  e.Bounds.X,
                                  e.Bounds.Y)
            ' A new brush is made for each drawn item, so it is disposed here after drawing.
            br.Dispose()
        End If
        e.DrawFocusRectangle()

    End Sub

End Class
