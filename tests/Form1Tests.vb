<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test builds a real Form1 window and drives it through its controls. The assembly attribute
''' makes the tests run one at a time, so the Clear test's scan of Application.OpenForms sees only
''' its own dialog.
''' </summary>
Public Class Form1Tests
    ''' <summary>
    ''' Both boards are 81 characters, read row by row. Solution keeps every given digit of Puzzle
    ''' in place.
    ''' </summary>
    Const Puzzle = "53..7....6..195....98....6.8...6...34..8.3..17...2...6.6....28....419..5....8..79"
    Const Solution = "534678912672195348198342567859761423426853791713924856961537284287419635345286179"

    ' The cells as Form1_Load adds them, column by column: cell(col, row).
    Private Shared Function Cells(f As Form1) As Form1.sudoku_text(,)
        ' This relies on Controls keeping the order in which the cells were added. Each run of
        ' nine controls is one column, so i = 9 lands in c(1, 0).
        Dim all = f.Controls.OfType(Of Form1.sudoku_text)().ToArray()
        Dim c(8, 8) As Form1.sudoku_text
        For i = 0 To 80
            c(i \ 9, i Mod 9) = all(i)
        Next
        Return c
    End Function

    ' Types a board given row by row, "." for an empty cell.
    Private Shared Sub Type(c As Form1.sudoku_text(,), board As String)
        For i = 0 To 80
            ' The indexes are swapped compared with Cells, so the string is read row by row. For
            ' example, i = 9 goes to c(0, 1), which is row 1, column 0.
            c(i Mod 9, i \ 9).Text = If(board(i) = "."c, "", board(i))
        Next
    End Sub

    Private Shared Function Board(c As Form1.sudoku_text(,)) As String
        Dim s = ""
        For i = 0 To 80
            ' Board undoes Type: an empty cell reads as ".". So Board returns the string that was
            ' typed, as long as no cell's text has changed.
            s &= If(c(i Mod 9, i \ 9).Text = "", ".", c(i Mod 9, i \ 9).Text)
        Next
        Return s
    End Function

    Private Shared Function Button(f As Form1, name As String) As Button
        Return CType(f.Controls(name), Button)
    End Function

    <Fact>
    Public Sub WindowOpensWithEmptyCellsInBoxesButtonsAndIcon()
        Using f As New Form1()
            f.Show()
            Dim c = Cells(f)
            Assert.Equal(81, f.Controls.OfType(Of Form1.sudoku_text)().Count())
            Assert.Equal(New String("."c, 81), Board(c))
            ' The gap is 20 between columns inside a box and 24 across a box edge. Column 2 to 3
            ' and row 5 to 6 both cross an edge.
            Assert.Equal(20, c(2, 0).Left - c(1, 0).Left)
            Assert.Equal(24, c(3, 0).Left - c(2, 0).Left)
            Assert.Equal(24, c(0, 6).Top - c(0, 5).Top)
            Assert.Equal("Clear", Button(f, "btnClear").Text)
            Assert.Equal("Solve", Button(f, "btnSolve").Text)
            Assert.Equal(16, f.Icon.Width)
        End Using
    End Sub

    <Fact>
    Public Sub CellTakesDigitsAndBackspaceTurnsSpaceAndZeroIntoBackspace()
        Using f As New Form1()
            f.Show()
            ' OnKeyPress is protected, so reflection is needed to call it. Calling it directly
            ' checks only how it changes e.
            Dim onKeyPress = GetType(Form1.sudoku_text).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            For Each key In {"5"c, ChrW(8), " "c, "0"c, "a"c}
                Dim e As New KeyPressEventArgs(key)
                onKeyPress.Invoke(Cells(f)(0, 0), {e})
                Assert.Equal(key = "a"c, e.Handled)
                ' Only "a" is rejected. Space and "0" are rewritten to backspace, and a digit or
                ' backspace passes through unchanged.
                Assert.Equal(If(key = " "c Or key = "0"c, ChrW(8), key), e.KeyChar)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' (8, 0) shares a row with (0, 0), (0, 8) shares its column, and (2, 2) shares its box. The 5
    ''' at (4, 4) shares none of these, so it must stay black.
    ''' </summary>
    <Theory>
    <InlineData(8, 0)>
    <InlineData(0, 8)>
    <InlineData(2, 2)>
    Public Sub DigitRepeatedInRowColumnOrBoxIsRedAndOthersBlack(col As Integer, row As Integer)
        Using f As New Form1()
            f.Show()
            Dim c = Cells(f)
            c(0, 0).Text = "5"
            c(4, 4).Text = "5"
            c(col, row).Text = "5"
            For Each cell In c
                Assert.Equal(If(cell Is c(0, 0) Or cell Is c(col, row), Color.Red, Color.Black), cell.ForeColor)
            Next
            ' Removing the duplicate turns (0, 0) black again, so the colours are worked out anew
            ' after each edit.
            c(col, row).Text = ""
            Assert.Equal(Color.Black, c(0, 0).ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub SolveFillsTheEmptyCellsWithTheSolution()
        Using f As New Form1()
            f.Show()
            Dim c = Cells(f)
            Type(c, Puzzle)
            Button(f, "btnSolve").PerformClick()
            Assert.Equal(Solution, Board(c))
        End Using
    End Sub

    <Fact>
    Public Sub SolveLeavesABoardWithNoSolutionAsTyped()
        Using f As New Form1()
            f.Show()
            Dim c = Cells(f)
            ' The third cell repeats the 5 in row 0, so this board has no solution.
            Dim typed = "535" & Puzzle.Substring(3)
            Type(c, typed)
            Button(f, "btnSolve").PerformClick()
            Assert.Equal(typed, Board(c))
        End Using
    End Sub

    ' Answers the modal question as a user would: a timer finds the open "Clear" dialog and
    ' clicks the given button.
    <Theory>
    <InlineData("Yes")>
    <InlineData("No")>
    Public Sub ClearEmptiesTheBoardOnlyOnYes(answer As String)
        ' This Windows Forms timer ticks on the UI thread, and the modal dialog's message loop
        ' keeps it running while PerformClick waits.
        Using f As New Form1(), t As New Timer With {.Interval = 200}
            f.Show()
            Dim c = Cells(f)
            Type(c, Puzzle)
            AddHandler t.Tick,
                Sub()
                    ' ToArray takes a copy first, because clicking a button closes the dialog and
                    ' changes OpenForms.
                    For Each dialog In Application.OpenForms.OfType(Of Form)().Where(Function(d) d.Text = "Clear").ToArray()
                        t.Stop()
                        ' Removing "&" drops the mnemonic marker, so "&Yes" matches "Yes".
                        dialog.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = answer).PerformClick()
                    Next
                End Sub
            t.Start()
            Button(f, "btnClear").PerformClick()
            Assert.Equal(If(answer = "Yes", New String("."c, 81), Puzzle), Board(c))
        End Using
    End Sub
End Class
