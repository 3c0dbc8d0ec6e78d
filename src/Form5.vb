''' <summary>
''' Edits the per-callsign lists of Form1 (call, GL, LoTW location, eQSL, ClubLog and HRDLog
''' credentials), at most 8 rows. Its owner is Form2, whose owner is Form1. OK hands the rows back.
''' </summary>
Public Class Form5
    ''' <summary>
    ''' Set in Load from Owner.Owner, so the form must be shown with Form2 as its owner and Form2
    ''' owned by Form1. FormClosing writes the window bounds back through it.
    ''' </summary>
    Dim _mainForm As Form1
    ' 1行 = Call, GL, Location, eQSL Pswd, ClubLog Email, ClubLog Pswd, HRDLog Code
    Dim rows As New List(Of String())
    ''' <summary>
    ''' Only Add enforces this cap. Load copies every non-empty callsign from Form1, however many
    ''' there are.
    ''' </summary>
    Const MaxRows As Integer = 8

    ''' <summary>
    ''' Builds one row per non-empty MyCallList entry, taking the same index from each other list.
    ''' E.g. {"JA1A","","JA2B"} gives two rows, reading index 0 and index 2 of the other lists.
    ''' Blanks are dropped, so OK hands back compacted lists.
    ''' </summary>
    Private Sub Form5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _mainForm = CType(Owner.Owner, Form1)
        Me.Left = Convert.ToInt32(_mainForm.SetMyCallMyGlLeft)
        Me.Top = Convert.ToInt32(_mainForm.SetMyCallMyGlTop)
        Me.Width = Convert.ToInt32(_mainForm.SetMyCallMyGlWidth)
        Me.Height = Convert.ToInt32(_mainForm.SetMyCallMyGlHeight)
        With _mainForm
            For i As Integer = 0 To .MyCallList.Length - 1
                If .MyCallList(i) <> "" Then
                    rows.Add(New String() {.MyCallList(i), item(.MyGlList, i), item(.lotwLocationList, i), item(.eqslPswdList, i),
                                           item(.clublogEmailList, i), item(.clublogPswdList, i), item(.hrdlogCodeList, i)})
                End If
            Next
        End With
        showRows()
    End Sub

    ''' <summary>
    ''' A missing list, a shorter list or a Nothing entry gives "". Every row therefore holds seven
    ''' non-null strings, which showRows relies on for Length.
    ''' </summary>
    Private Shared Function item(list() As String, i As Integer) As String
        If list Is Nothing OrElse i >= list.Length OrElse list(i) Is Nothing Then Return ""
        Return list(i)
    End Function

    ' パスワード類は * で表示
    Private Sub showRows()
        ' Rebuilds the grid from rows after each edit, so grid row n matches rows(n). The handlers
        ' use CurrentRow.Index on that basis. Each secret shows one asterisk per character, e.g.
        ' "abc" shows "***".
        DataGridView1.Rows.Clear()
        For Each r As String() In rows
            DataGridView1.Rows.Add(r(0), r(1), r(2), New String("*"c, r(3).Length), r(4), New String("*"c, r(5).Length), New String("*"c, r(6).Length))
        Next
    End Sub

    Private Function inputRow() As String()
        ' Callsign, grid, location and e-mail are trimmed. The three secrets are kept exactly as
        ' typed, spaces included.
        Return New String() {TextBox1.Text.Trim, TextBox2.Text.Trim, TextBox3.Text.Trim, TextBox4.Text, TextBox5.Text.Trim, TextBox6.Text, TextBox7.Text}
    End Function

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' A grid row past the data has no entry in rows, so the index is checked before use.
        If DataGridView1.CurrentRow Is Nothing OrElse DataGridView1.CurrentRow.Index >= rows.Count Then Return
        Dim r As String() = rows(DataGridView1.CurrentRow.Index)
        Dim boxes() As TextBox = {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7}
        ' Copies all seven fields into the boxes, real secrets included, so Change and Add can
        ' start from them.
        For i As Integer = 0 To 6
            boxes(i).Text = r(i)
        Next
    End Sub

    'Add
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The blank check comes before the cap, so a press with no callsign never shows the
        ' message.
        If TextBox1.Text.Trim = "" Then Return
        If rows.Count >= MaxRows Then
            MsgBox("コールサインとグリッドロケータとロケーションの組合せは8つまでです。")
            Return
        End If
        rows.Add(inputRow())
        showRows()
    End Sub

    'Change
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Replaces the selected row in place, keeping its position. A blank callsign leaves it
        ' unchanged.
        If DataGridView1.CurrentRow Is Nothing OrElse TextBox1.Text.Trim = "" Then Return
        Dim n As Integer = DataGridView1.CurrentRow.Index
        rows(n) = inputRow()
        showRows()
    End Sub

    'Delete
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If DataGridView1.CurrentRow Is Nothing Then Return
        rows.RemoveAt(DataGridView1.CurrentRow.Index)
        showRows()
    End Sub

    'OK: 各リストを同じ長さで Form1 に戻す
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Transposes rows into seven parallel arrays of length rows.Count. E.g. two rows give
        ' MyCallList {call1, call2}, MyGlList {gl1, gl2}, and so on.
        Dim list(6)() As String
        For c As Integer = 0 To 6
            ' ToArray runs the Select at once, so each column is read while col holds its own
            ' index.
            Dim col As Integer = c
            list(c) = rows.Select(Function(r) r(col)).ToArray()
            ' With no rows, each list becomes {""} rather than empty, so Form1 gets one-element
            ' arrays. Load then skips that blank callsign.
            If list(c).Length = 0 Then list(c) = New String() {""}
        Next
        With _mainForm
            .MyCallList = list(0)
            .MyGlList = list(1)
            .lotwLocationList = list(2)
            .eqslPswdList = list(3)
            .clublogEmailList = list(4)
            .clublogPswdList = list(5)
            .hrdlogCodeList = list(6)
            ' The asterisk lists match the secrets length for length, e.g. a 6-character code
            ' gives "******".
            .eqslPswdListAsterisk = list(3).Select(Function(p) New String("*"c, p.Length)).ToArray()
            .clublogPswdListAsterisk = list(5).Select(Function(p) New String("*"c, p.Length)).ToArray()
            .hrdlogCodeListAsterisk = list(6).Select(Function(p) New String("*"c, p.Length)).ToArray()
        End With
        ' Close raises FormClosing, which saves the bounds. Cancel closes the same way but leaves
        ' Form1's lists untouched.
        Me.Close()
    End Sub

    'Cancel
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Me.Close()
    End Sub

    Private Sub Form5_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close (OK, Cancel or the title bar), storing the bounds as strings that
        ' the next Load converts back.
        _mainForm.SetMyCallMyGlLeft = Convert.ToString(Me.Left)
        _mainForm.SetMyCallMyGlTop = Convert.ToString(Me.Top)
        _mainForm.SetMyCallMyGlWidth = Convert.ToString(Me.Width)
        _mainForm.SetMyCallMyGlHeight = Convert.ToString(Me.Height)
    End Sub
End Class
