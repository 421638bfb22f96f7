''' <summary>
''' Checks the main window's execute, log and export paths against exec_items, which is rebuilt with
''' two rows before each test. Run puts text in the editor, clicks execute and returns txtMsg's
''' lines newest first, so log(0) is the entry for the last statement. Results land in dgvList with
''' a count in numLines, and exports pass through file dialogs that WithDialogs answers.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    Public Sub New()
        ResetSettings()
        Sql("DROP TABLE IF EXISTS exec_items")
        Sql("CREATE TABLE exec_items (id INT, name VARCHAR(20))")
        Sql("INSERT INTO exec_items VALUES (1, 'りんご'), (2, 'みかん')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>Runs text with the 実行 button and returns the log lines, newest first.</summary>
    Private Function Run(ByVal main As fCommandExec, ByVal text As String) As String()
        main.txtSql.Text = text
        main.cmdExec.PerformClick()
        Return main.txtMsg.Lines
    End Function

    <Fact>
    Sub SelectFillsGridWithRowNumbersAndCount()
        Dim main = OpenMain()
        Dim numbered As New List(Of Integer)
        ' Records each row-header cell that is painted with Handled set, meaning the window drew
        ' its own row number there.
        AddHandler main.dgvList.CellPainting, Sub(s, e)
                                                   If e.ColumnIndex < 0 AndAlso e.RowIndex >= 0 AndAlso e.Handled Then numbered.Add(e.RowIndex)
                                               End Sub

        Dim log = Run(main, "SELECT id, name FROM exec_items ORDER BY id")
        ' Drawing to a bitmap forces the grid to paint, so CellPainting fires for the visible rows
        ' before the asserts.
        main.dgvList.DrawToBitmap(New Bitmap(main.dgvList.Width, main.dgvList.Height), main.dgvList.ClientRectangle)

        Assert.Equal(2, main.dgvList.RowCount)
        Assert.Equal("みかん", main.dgvList(1, 1).Value)
        ' numLines holds the row count for a SELECT and, in the INSERT test below, the number of
        ' affected rows.
        Assert.Equal(2D, main.numLines.Value)
        Assert.Contains(0, numbered)
        Assert.Contains(1, numbered)
        Assert.Contains("SELECT文を実行しました。", log(0))
    End Sub

    <Fact>
    Sub InsertShowsAffectedRows()
        Dim main = OpenMain()
        Dim log = Run(main, "INSERT INTO exec_items VALUES (3, 'a'), (4, 'b')")
        Assert.Equal(2D, main.numLines.Value)
        Assert.Contains("SQLコマンドを実行しました。", log(0))
    End Sub

    <Fact>
    Sub StatementsSplitOnSemicolonAndCommentsDropped()
        Dim main = OpenMain()
        Dim log = Run(main, "-- add one" & vbLf & "INSERT INTO exec_items VALUES (3, 'c');" & vbLf &
                            "SELECT COUNT(*) AS n FROM exec_items-- count them")
        Assert.Contains("SELECT文を実行しました。", log(0))
        Assert.Contains("SQLコマンドを実行しました。", log(1))
        Assert.Equal(3L, main.dgvList(0, 0).Value)
    End Sub

    <Fact>
    Sub FailingStatementLogsServerError()
        Dim main = OpenMain()
        ' The lines are joined because the server's reason may sit on a different line from the
        ' failure note.
        Dim log = String.Join(vbLf, Run(main, "UPDATE nosuchtable SET a=1"))
        Assert.Contains("SQLコマンドの実行に失敗しました。", log)
        Assert.Contains("nosuchtable' doesn't exist", log)
    End Sub

    <Fact>
    Sub EmptyEditorRunsNothing()
        Dim main = OpenMain()
        Dim before = main.txtMsg.Text
        ' Text holding only blank lines and a comment runs nothing, so no log line is added and no
        ' grid rows appear.
        Run(main, vbLf & "-- only a comment" & vbLf)
        Assert.Equal(before, main.txtMsg.Text)
        Assert.Equal(0, main.dgvList.RowCount)
    End Sub

    <Fact>
    Sub ExecuteKeys()
        Dim main = OpenMain()
        main.txtSql.Text = "SELECT 1"
        SendKey(main, Keys.F5)
        SendKey(main, Keys.Shift Or Keys.Enter)
        ' F5, Shift+Enter and Ctrl+E each run the editor once; Ctrl+E also sends KeyPress char 5,
        ' as a real press does.
        SendKey(main, Keys.Control Or Keys.E, ChrW(5))
        Assert.Equal(3, main.txtMsg.Lines.Count(Function(l) l.Contains("SELECT文を実行しました。")))
    End Sub

    <Fact>
    Sub EmptyGridExportIsRefusedAndLogKeepsNewestEntriesWithinMaxLength()
        Dim main = OpenMain()
        main.txtMsg.MaxLength = 200
        main.txtMsg.Text = New String("x"c, 190)
        ' With MaxLength 200 and 190 characters already logged, the refusal goes first and the log
        ' is cut from its end to exactly 200, so only the oldest x's are lost.
        main.cmdWrite.PerformClick()
        Assert.Contains("明細が表示されていないため、出力出来ません。", main.txtMsg.Lines(0))
        Assert.Equal(200, main.txtMsg.Text.Length)
        Assert.EndsWith("x", main.txtMsg.Text)
    End Sub

    <Fact>
    Sub ExportWritesShiftJisCsv()
        Dim main = OpenMain()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "cyrovel_export_" & Guid.NewGuid().ToString("N") & ".csv")
        Run(main, "SELECT id, name FROM exec_items ORDER BY id")

        ' F12 opens the titled save dialog, which is answered with path, followed by the message
        ' box confirming the write.
        Dim answered = WithDialogs(Sub() SendKey(main, Keys.F12), ChooseFile(path))

        Assert.Equal({"明細一覧出力", "CSVファイルを出力しました。"}, answered)
        ' Every field, header included, is quoted, and the file is Shift_JIS.
        Assert.Equal({"""id"",""name""", """1"",""りんご""", """2"",""みかん"""},
                     IO.File.ReadAllLines(path, Text.Encoding.GetEncoding("Shift_JIS")))
        Assert.Contains("明細表示を出力しました。", main.txtMsg.Lines(0))
        IO.File.Delete(path)

        ' A grid that takes new rows ends with a blank new-entry row; an empty cell is written empty.
        Dim grid As New DataGridView
        grid.Columns.Add("a", "a")
        grid.Columns.Add("b", "b")
        grid.Rows.Add("x")
        Assert.Contains("CSVファイルを出力しました。", WithDialogs(Sub() Assert.True(clsData.dgv_outCSV(grid)), ChooseFile(path)))
        ' Only the one filled row follows the header.
        Assert.Equal({"""a"",""b""", """x"","""""}, IO.File.ReadAllLines(path, Text.Encoding.GetEncoding("Shift_JIS")))
        IO.File.Delete(path)
    End Sub

    <Fact>
    Sub SqlTextIsKeptAcrossRestart()
        Dim main = OpenMain()
        main.txtSql.Text = "SELECT 'kept'"
        ' Closing the window saves SQL_STRING to disk, where a fresh MySettings reads it and a new
        ' window puts it back in the editor.
        main.Close()

        Assert.Equal("SELECT 'kept'", New CyroVel.My.MySettings().SQL_STRING)
        Assert.Equal("SELECT 'kept'", OpenMain().txtSql.Text)

        ' Mono saves a setting left at its default as white space, which must read back as the default.
        With CyroVel.My.MySettings.Default
            ' vbLf and four spaces trim to an empty string, so on Reload the SettingsLoaded
            ' handler swaps in the default, localhost.
            .SERVER_NAME = vbLf & "    "
            .Save()
            .Reload()
            Assert.Equal("localhost", .SERVER_NAME)
        End With
    End Sub
End Class
