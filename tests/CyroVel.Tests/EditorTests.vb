''' <summary>
''' Drives the SQL editor of fCommandExec the way a user would, through window messages and form key
''' events sent by the Ui helpers, and checks the resulting text and colours. Style reads a span's
''' colour by selecting it, so every check moves the editor's selection and caret. The constructor
''' resets settings and Dispose closes every window, so no main window survives from one test into
''' the next.
''' </summary>
Public Class EditorTests
    Implements IDisposable

    Public Sub New()
        ResetSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>
    ''' Selects the span and then reads its colour name, adding " bold" when the selection's font is
    ''' bold.
    ''' </summary>
    Private Function Style(ByVal main As fCommandExec, ByVal start As Integer, ByVal length As Integer) As String
        main.txtSql.Select(start, length)
        Return main.txtSql.SelectionColor.Name & If(main.txtSql.SelectionFont.Bold, " bold", "")
    End Function

    <Fact>
    Sub TypingAndHighlightColourKeywordsAndSymbols()
        Dim main = OpenMain()
        ' Deleting a coloured symbol at the end must not break Mono's painting of the editor.
        Dim thrown As Exception = Nothing
        ' An exception thrown while the editor repaints goes to Application.ThreadException rather
        ' than the test, so it is captured here and asserted afterwards; the handler is removed
        ' before the assert so it cannot catch anything from later code.
        Dim catcher As Threading.ThreadExceptionEventHandler = Sub(s, e) thrown = e.Exception
        AddHandler Application.ThreadException, catcher
        ' ChrW(8) arrives as Backspace and deletes the "=" just typed at the end.
        TypeText(main.txtSql, "x =" & ChrW(8))
        main.txtSql.Refresh()
        Pump()
        RemoveHandler Application.ThreadException, catcher
        Assert.Null(thrown)

        main.txtSql.Text = ""
        TypeText(main.txtSql, "select (1 ")
        ' Keywords are upper-cased as they are typed; the keyword is Firebrick bold, and the
        ' bracket at index 7 is Blue bold.
        Assert.Equal("SELECT (1 ", main.txtSql.Text)
        Assert.Equal("Firebrick bold", Style(main, 0, 6))
        Assert.Equal("Blue bold", Style(main, 7, 1))

        main.txtSql.Text = "select * from items where id in (1, 2) order by id"
        ' F10 upper-cases and recolours the whole text in one go, while the identifier items stays
        ' plain Black.
        SendKey(main, Keys.F10)
        Assert.Equal("SELECT * FROM items WHERE id IN (1, 2) ORDER BY id", main.txtSql.Text)
        For Each word In {"FROM", "WHERE", "IN", "ORDER", "BY"}
            ' Searching for the word followed by a space lands on the keyword itself.
            Assert.Equal("Firebrick bold", Style(main, main.txtSql.Text.IndexOf(word & " "), word.Length))
        Next
        Assert.Equal("Blue bold", Style(main, main.txtSql.Text.IndexOf(","), 1))
        Assert.Equal("Black", Style(main, main.txtSql.Text.IndexOf("items"), 5))
    End Sub

    <Fact>
    Sub FormatBreaksLinesAndIndents()
        Dim main = OpenMain()
        main.txtSql.Text = "select a, b from t where a = 1 order by a"
        main.cmdFormat.PerformClick()
        ' Each clause keyword starts its own line and each select column sits tabbed on its own
        ' line after its comma; lines break with vbLf and keep the trailing space from the source.
        Assert.Equal("SELECT" & vbLf & vbTab & "a," & vbLf & vbTab & "b " & vbLf & "FROM t " & vbLf & "WHERE a = 1 " & vbLf & "ORDER BY a",
                     main.txtSql.Text)

        main.txtSql.Text = "SELECT a  b FROM t"
        SendKey(main, Keys.F9)
        ' F9 formats as well and collapses the double space between a and b into one.
        Assert.Equal("SELECT" & vbLf & vbTab & "a b " & vbLf & "FROM t", main.txtSql.Text)
        ' Searching from index 6, the end of "SELECT", finds no word and reports Index -1.
        Assert.Equal(-1, New clsSqlWords().FindSqlWord("SELECT", 6).Index)
    End Sub

    <Fact>
    Sub CaseKeysKeepTheSelection()
        Dim main = OpenMain()
        main.txtSql.Text = "abc def"
        main.txtSql.Select(4, 3)
        SendKey(main, Keys.F7)
        Assert.Equal("abc DEF", main.txtSql.Text)
        ' Ctrl+L carries KeyPress char 12, as a real key press does; it lower-cases only the
        ' selection, and F7 upper-cases it, both keeping start 4 and length 3.
        SendKey(main, Keys.Control Or Keys.L, ChrW(12))
        Assert.Equal("abc def", main.txtSql.Text)
        Assert.Equal(4, main.txtSql.SelectionStart)
        Assert.Equal(3, main.txtSql.SelectionLength)
    End Sub

    <Fact>
    Sub TabIndentsAndUnindentsSelectedLines()
        Dim main = OpenMain()
        main.txtSql.Text = "a" & vbLf & "b"
        main.txtSql.SelectAll()
        ' Sent as a real WM_KEYDOWN, Tab puts a leading tab on every selected line.
        PressKey(main.txtSql, Keys.Tab)
        Assert.Equal(vbTab & "a" & vbLf & vbTab & "b", main.txtSql.Text)
        main.txtSql.SelectAll()
        ' Shift+Tab removes one leading tab from each selected line.
        SendKey(main, Keys.Shift Or Keys.Tab, ControlChars.Tab)
        Assert.Equal("a" & vbLf & "b", main.txtSql.Text)
    End Sub

    <Fact>
    Sub CommentKeysChangeOnlyTheCaretsLine()
        Dim main = OpenMain()
        main.txtSql.Text = "SELECT 1" & vbLf & "SELECT 2"
        ' Index 9 is the first character of the second line, so F1 comments out only that line.
        main.txtSql.Select(9, 0)
        SendKey(main, Keys.F1)
        Assert.Equal("SELECT 1" & vbLf & "--SELECT 2", main.txtSql.Text)
        ' Index 8 is the line break ending line one, and Ctrl+O still treats it as part of line
        ' one.
        main.txtSql.Select(8, 0)
        SendKey(main, Keys.Control Or Keys.O, ChrW(15))
        Assert.Equal("--SELECT 1" & vbLf & "--SELECT 2", main.txtSql.Text)
        ' With the caret at the very end, Shift+F1 uncomments the last line.
        main.txtSql.Select(main.txtSql.TextLength, 0)
        SendKey(main, Keys.Shift Or Keys.F1)
        Assert.Equal("--SELECT 1" & vbLf & "SELECT 2", main.txtSql.Text)

        main.txtSql.Text = "--a" & vbLf & ")"
        main.txtSql.SelectAll()
        ' With a selection, Shift+F1 strips "--" from the lines that have it and leaves the
        ' others, such as ")", unchanged.
        SendKey(main, Keys.Shift Or Keys.F1)
        Assert.Equal("a" & vbLf & ")", main.txtSql.Text)
    End Sub

    <Fact>
    Sub CtrlRTogglesEditorHeight()
        Dim main = OpenMain()
        Dim normal = main.SplitContainer1.SplitterDistance
        ' The first Ctrl+R moves the splitter down to enlarge the editor, and the second restores
        ' the exact earlier distance.
        SendKey(main, Keys.Control Or Keys.R, ChrW(18))
        Assert.True(main.SplitContainer1.SplitterDistance > normal)
        SendKey(main, Keys.Control Or Keys.R, ChrW(18))
        Assert.Equal(normal, main.SplitContainer1.SplitterDistance)
    End Sub
End Class
