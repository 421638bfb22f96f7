Imports System.Reflection

Public Class ImportTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own temp folder and no
    ''' files are shared.
    ''' </summary>
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "cyrovel_import_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ResetSettings()
        ' Both target tables are dropped first, so a table left by a failed run cannot trip the
        ' already-exists check.
        Sql("DROP TABLE IF EXISTS import_items")
        Sql("DROP TABLE IF EXISTS import_new")
        IO.Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        IO.Directory.Delete(folder, True)
    End Sub

    Private Function CsvFile(ByVal name As String, ByVal ParamArray lines As String()) As String
        Dim path = IO.Path.Combine(folder, name)
        ' Writes UTF-8 without a byte-order mark, so the first field starts with its own text.
        IO.File.WriteAllLines(path, lines, New Text.UTF8Encoding(False))
        Return path
    End Function

    Private Function OpenImport() As fImport
        ' F11 on a fresh main window opens the import window, which Opened then finds.
        SendKey(OpenMain(), Keys.F11)
        Return Opened(Of fImport)()
    End Function

    Private Function Says(ByVal act As Action) As String
        ' Single throws unless exactly one modal window appeared during act; that window is
        ' closed, and its text is returned.
        Return WithDialogs(act, Sub(d) d.Close()).Single()
    End Function

    <Fact>
    Sub ImportCreatesTableAndLoadsEveryLine()
        Dim file = CsvFile("items.csv", "1,りんご,120.5", "2,みかん,80.25")
        Dim import = OpenImport()
        ' The browse button's file dialog is answered with file, which then shows in txtFileName.
        WithDialogs(Sub() import.cmdFileName.PerformClick(), ChooseFile(file))
        Assert.Equal(file, import.txtFileName.Text)
        import.txtTableName.Text = "import_items"

        ' cmdShowBody lists one grid row per field of the first CSV line, with that line's value
        ' in clmCOL_VALUE.
        import.cmdShowBody.PerformClick()
        Dim rows = import.dgvList.Rows.Cast(Of DataGridViewRow).ToList()
        Assert.Equal({"1", "りんご", "120.5"}, rows.Select(Function(r) r.Cells("clmCOL_VALUE").Value))
        For Each r In rows
            r.Cells("clmCHK").Value = True
            r.Cells("clmCOL_NAME").Value = {"id", "name", "price"}(r.Index)
        Next
        ' Only the third column becomes DECIMAL with 2 places, which is why 120.5 reads back as
        ' 120.50.
        rows(2).Cells("clmTYPE").Value = "DECIMAL"
        rows(2).Cells("clmDEC_POINT").Value = 2

        Assert.Equal("CSVデータをインポートしました。", Says(Sub() import.cmdRegist.PerformClick()))
        Assert.Equal({"1 りんご 120.50", "2 みかん 80.25"},
                     Sql("SELECT id, name, price FROM import_items ORDER BY id").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
        ' txtCnt reports the number of CSV lines loaded, here 2.
        Assert.Equal("2", import.txtCnt.Text)
    End Sub

    <Fact>
    Sub ChecksStopWithTheirOwnMessage()
        Sql("CREATE TABLE import_items (id INT)")
        Dim file = CsvFile("items.csv", "1,a")
        Dim import = OpenImport()
        ' Invokes the protected OnDragDrop by reflection with a FileDrop payload, the same route a
        ' real drop of files takes.
        Dim drop = Sub(files As String()) GetType(Control).GetMethod("OnDragDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(import,
                       {New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})

        ' The checks stop on, in turn: no file chosen, two files dropped at once, a file with a
        ' non-CSV extension, an empty table name and an existing table.
        Assert.Equal("CSVファイルを指定してください。", Says(Sub() import.cmdShowBody.PerformClick()))
        Assert.Equal("複数のファイルを一括でインポートすることは出来ません。", Says(Sub() drop({file, file})))
        drop({CsvFile("items.dat", "1,a")})
        Assert.Equal("指定ファイルは読み込み可能な形式ではありません。", Says(Sub() import.cmdShowBody.PerformClick()))
        drop({file})
        Assert.Equal("インポート先の新規テーブル名を入力して下さい。", Says(Sub() import.cmdShowBody.PerformClick()))
        import.txtTableName.Text = "import_items"
        Assert.Equal("インポート先のテーブル名が、既に存在しています。", Says(Sub() import.cmdShowBody.PerformClick()))

        import.txtTableName.Text = "import_new"
        ' An empty CSV gives an empty grid and no message box, since no dialog handler is running
        ' here.
        drop({CsvFile("empty.csv")})
        import.cmdShowBody.PerformClick()
        Assert.Equal(0, import.dgvList.RowCount)
        drop({file})
        import.cmdShowBody.PerformClick()
        Dim first = import.dgvList.Rows(0).Cells
        Dim regist = Sub() import.cmdRegist.PerformClick()
        ' Each fix to the first row exposes the next check: no checked column, a duplicate name,
        ' an empty name, a non-numeric length, a zero length, and a non-numeric decimal place.
        Assert.Equal("出力するカラムにチェックを入れて下さい。", Says(regist))
        first("clmCHK").Value = True
        first("clmCOL_NAME").Value = "a"
        Assert.Equal("1行目と 2行目のカラム名が重複しています。", Says(regist))
        first("clmCOL_NAME").Value = ""
        Assert.Equal("1行目のカラム名を入力して下さい。", Says(regist))
        first("clmCOL_NAME").Value = "id"
        first("clmLENGTH").Value = "x"
        Assert.Equal("1行目の長さを入力して下さい。", Says(regist))
        first("clmLENGTH").Value = 0
        Assert.Equal("1行目のカラム型を1以上に設定して下さい。", Says(regist))
        first("clmLENGTH").Value = 10
        first("clmDEC_POINT").Value = "x"
        Assert.Equal("1行目の小数点位置へ数値を入力して下さい。", Says(regist))
        ' None of the refused registrations created the table.
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_NAME = 'import_new'").Rows(0)(0))
    End Sub
End Class
