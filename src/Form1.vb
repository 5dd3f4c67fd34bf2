''' <summary>
''' Shows an editable 9x9 Sudoku board, flags conflicting digits in red as the user types, and fills
''' empty cells by backtracking search when Solve is clicked. Every edit copies all cell texts into
''' the shared grid array, and checkrows, checkcollums and checkbox then test each cell against that
''' array. The solver writes trial digits straight into grid and copies the result back to the cells
''' afterwards. The backtracking flag suppresses validation while those copies fire TextChanged.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Class sudoku_text
        Inherits TextBox
        ''' <summary>
        ''' Digits, space and backspace are let through and other keys are swallowed. Space and "0"
        ''' become backspace, so together with MaxLength 1 a cell holds only 1-9 or nothing.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(e As System.Windows.Forms.KeyPressEventArgs)
            If Char.IsDigit(e.KeyChar) Or e.KeyChar = " " Or e.KeyChar = vbBack Then
                e.Handled = False
            Else
                e.Handled = True
            End If
            If e.KeyChar = " " Or e.KeyChar = "0" Then
                e.KeyChar = vbBack
            End If
        End Sub

    End Class
    ''' <summary>
    ''' Both arrays are indexed (column, row), and grid mirrors the cell texts so the checks and
    ''' solver never read controls directly.
    ''' </summary>
    Dim cell(8, 8) As sudoku_text
    Dim grid(8, 8) As String
    Dim backtracking As Boolean = False
    Private Sub Form1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        For col As Integer = 0 To 8
            For row As Integer = 0 To 8
                cell(col, row) = New sudoku_text
                cell(col, row).Text = ""
                cell(col, row).Width = 20
                cell(col, row).Height = 20
                cell(col, row).MaxLength = 1
                cell(col, row).TextAlign = HorizontalAlignment.Center
                Dim tam As Integer = 0
                Dim tam2 As Integer = 0
                ' The tam and tam2 offsets add a 4-pixel gap between 3x3 boxes. For example, col 2
                ' sits at x 85 and col 3 at 3*20+4+45 = 109.
                If col > 2 Then
                    tam = 4
                End If
                If col > 5 Then
                    tam = 8
                End If
                If row > 2 Then
                    tam2 = 4
                End If
                If row > 5 Then
                    tam2 = 8
                End If
                cell(col, row).Location = New Point(col * 20 + tam + 45, row * 20 + tam2 + 15)
                Me.Controls.Add(cell(col, row))
                AddHandler cell(col, row).TextChanged, AddressOf cell_changed
            Next
        Next

    End Sub
    ''' <summary>
    ''' Each edit rebuilds the whole grid and resets every color to black before the checks run, so
    ''' cells that no longer conflict lose their red. An empty cell never equals a filled one, so
    ''' blanks stay black.
    ''' </summary>
    Private Sub cell_changed()
        If backtracking = True Then
            Exit Sub
        End If
        For col As Integer = 0 To 8
            For row As Integer = 0 To 8
                grid(col, row) = cell(col, row).Text
                cell(col, row).ForeColor = Color.Black
            Next
        Next
        For col As Integer = 0 To 8
            For row As Integer = 0 To 8
                If checkrows(col, row) = True Then
                    If checkcollums(col, row) = True Then
                        If checkbox(col, row) = False Then
                            cell(col, row).ForeColor = Color.Red
                        End If
                    Else
                        cell(col, row).ForeColor = Color.Red
                    End If
                Else
                    cell(col, row).ForeColor = Color.Red
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Scans row y and returns False if any other filled cell in it holds the same text as (x, y).
    ''' </summary>
    Function checkrows(ByVal x, ByVal y) As Boolean
        checkrows = True
        For i = 0 To 8
            If grid(i, y) <> "" Then
                If i <> x Then
                    If grid(i, y) = grid(x, y) Then
                        checkrows = False
                    End If
                End If
            End If
        Next
        Return checkrows
    End Function
    Function checkcollums(ByVal x, ByVal y) As Boolean
        checkcollums = True
        For i = 0 To 8
            If grid(x, i) <> "" Then
                If i <> y Then
                    If grid(x, y) = grid(x, i) Then
                        checkcollums = False
                    End If
                End If
            End If
        Next
        Return checkcollums
    End Function
    ''' <summary>
    ''' Rounds x and y down to the box origin. For example, x=4 gives box_x=3, so columns 3-5 are
    ''' scanned along with the matching three rows.
    ''' </summary>
    Function checkbox(ByVal x, ByVal y) As Boolean
        checkbox = True
        Dim box_x, box_y As Integer

        If x < 3 Then
            box_x = 0
        ElseIf x < 6 Then
            box_x = 3
        Else
            box_x = 6
        End If
        If y < 3 Then
            box_y = 0
        ElseIf y < 6 Then
            box_y = 3
        Else
            box_y = 6
        End If

        For i = box_y To box_y + 2
            For j = box_x To box_x + 2
                If grid(j, i) <> "" Then
                    If Not (j = x And i = y) Then
                        If grid(j, i) = grid(x, y) Then
                            checkbox = False
                        End If
                    End If
                End If
            Next

        Next
        Return checkbox
    End Function

    Private Sub btnClear_Click(sender As System.Object, e As System.EventArgs) Handles btnClear.Click
        Dim res As MsgBoxResult = MessageBox.Show("mấy thím có muốn xóa hết không", "Clear", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If res = vbYes Then
            For col As Integer = 0 To 8
                For row As Integer = 0 To 8
                    cell(col, row).Text = ""
                Next
            Next
        End If
    End Sub
    Function find(ByRef col As Integer, ByRef row As Integer)
        For col = 0 To 8
            For row = 0 To 8
                If grid(col, row) = "" Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Walks cells with the row advancing first and the column carried over after row 8. Filled
    ''' cells are skipped. An empty cell tries 1 to 9, and for each digit that passes all three
    ''' checks it recurses on the next cell. Stepping past (8, 8) means every cell is filled, so the
    ''' search returns True.
    ''' </summary>
    Function dequy(ByVal x As Integer, ByVal y As Integer) As Boolean
        If grid(x, y) = "" Then
            For soduyet = 1 To 9
                ' The integer is stored as its string form, such as "5", so it compares equal to
                ' typed digits.
                grid(x, y) = soduyet
                If checkrows(x, y) = True Then
                    If checkcollums(x, y) = True Then
                        If checkbox(x, y) = True Then
                            y += 1
                            If y = 9 Then
                                y = 0
                                x += 1
                                If x = 9 Then
                                    Return True
                                End If

                            End If
                            If dequy(x, y) = True Then
                                Return True
                            End If
                            ' Undoes the step forward so the next trial digit is written back into
                            ' this same cell.
                            y -= 1
                            If y < 0 Then
                                y = 8
                                x -= 1
                            End If
                        End If
                    End If
                End If
            Next
            ' Clears the cell after every digit fails, so earlier frames see it empty again when
            ' they try their next value.
            grid(x, y) = ""
            Return False
        Else
            y += 1
            If y = 9 Then
                y = 0
                x += 1
                If x = 9 Then
                    Return True
                End If
            End If
            Return dequy(x, y)
        End If
    End Function

    Private Sub btnSolve_Click(sender As System.Object, e As System.EventArgs) Handles btnSolve.Click
        ' Writing Text below raises TextChanged for each cell. Without the flag, cell_changed
        ' would reload grid from cells not yet updated and lose the solved values partway through
        ' the copy.
        backtracking = True
        For col As Integer = 0 To 8
            For row As Integer = 0 To 8
                grid(col, row) = cell(col, row).Text
            Next
        Next
        dequy(0, 0)
        For col As Integer = 0 To 8
            For row As Integer = 0 To 8
                cell(col, row).Text = grid(col, row)
            Next
        Next
        backtracking = False
    End Sub
End Class
