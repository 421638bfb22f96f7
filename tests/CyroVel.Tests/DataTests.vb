''' <summary>
''' Exercises the clsDb wrapper and the clsData helpers against the live server and the file system.
''' One test traces how nested transaction calls share a single open transaction. The other pins the
''' log-level filter and the date, rounding, null, width, address and CSV helpers to exact outputs.
''' Both start from ResetSettings, so settings changed by earlier tests do not leak in.
''' </summary>
Public Class DataTests
    <Fact>
    Sub NestedBeginJoinsTheOpenTransaction()
        ResetSettings()
        Sql("DROP TABLE IF EXISTS tx_items")
        Sql("CREATE TABLE tx_items (id INT) ENGINE = InnoDB")
        ' count opens its own connection through Sql, so under InnoDB it sees only rows that db
        ' has committed, not rows still pending in db's transaction.
        Dim count = Function() Sql("SELECT COUNT(*) FROM tx_items").Rows(0)(0)
        Dim db As New clsDb
        db.getConn()

        Assert.True(db.beginTransaction())
        db.execCommand("INSERT INTO tx_items VALUES (1)")
        ' The inner beginTransaction still returns True, yet the one rollback undoes the outer
        ' insert of 1, which is why the count below reads 0.
        Assert.True(db.beginTransaction())
        Assert.True(db.rollbackTransaction())
        Assert.Equal(0L, count())

        Assert.True(db.beginTransaction())
        db.execCommand("INSERT INTO tx_items VALUES (2)")
        Assert.True(db.commitTransaction())
        Assert.Equal(1L, count())
        db.closeConn()
    End Sub

    <Fact>
    Sub HelpersKeepTheirRules()
        ResetSettings()
        ' With LOG_LEVEL 2, a level-2 line is written and a level-3 line is dropped, while
        ' writeLog returns True for both.
        CyroVel.My.MySettings.Default.LOG_LEVEL = 2
        Assert.True(clsData.writeLog("記録する行", 2))
        Assert.True(clsData.writeLog("記録しない行", 3))
        ' The log is one Shift_JIS file per month, named yyMM.log, in the working folder, and each
        ' entry ends with " // " and its message.
        Dim log = IO.File.ReadAllLines(IO.Path.Combine(IO.Directory.GetCurrentDirectory(), Now.ToString("yyMM") & ".log"), Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.EndsWith(" // 記録する行", log.Last())
        Assert.DoesNotContain(log, Function(l) l.Contains("記録しない行"))
        ResetSettings()

        Assert.Equal(#2024/02/29#, clsData.getLastDay(#2024/02/10#))
        Assert.Equal(29, clsData.getLastDayNum("2024", "2"))
        Assert.Equal("令和06年05月01日", clsData.getDateString(#2024/05/01#, clsData.dateStringType.JP_Full_with_Nengou))
        ' A date as early as 1868-09-07 yields an empty string, even for Normal_Full.
        Assert.Equal("", clsData.getDateString(#1868/09/07#, clsData.dateStringType.Normal_Full))

        ' Mode "1" cuts toward zero (-1.235 gives -1.23), "2" rounds half away from zero (-1.235
        ' gives -1.24, -1.231 gives -1.23), and "3" rounds away from zero (-1.231 gives -1.24).
        Assert.Equal(-1.23D, clsData.getRoundNum(-1.235D, "1", 2))
        Assert.Equal(-1.24D, clsData.getRoundNum(-1.235D, "2", 2))
        Assert.Equal(-1.23D, clsData.getRoundNum(-1.231D, "2", 2))
        Assert.Equal(-1.24D, clsData.getRoundNum(-1.231D, "3", 2))

        Assert.Equal("", clsData.nullStr(DBNull.Value))
        Assert.Equal(0D, clsData.nullNum(DBNull.Value))
        Assert.Equal(New Date, clsData.nullDate(DBNull.Value))
        Assert.True(clsData.isNarrow("abc"))
        Assert.False(clsData.isNarrow("あ"))
        ' 大字 and 丁目 are dropped, the kanji three becomes 3 and the hyphen goes, so the result is
        ' 北351.
        Assert.Equal("北351", clsData.smoothingAddressString("大字北三丁目5-1"))

        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "cyrovel_csv_" & Guid.NewGuid().ToString("N"))).FullName
        Dim dt As New DataTable
        dt.Columns.Add("名前")
        dt.Rows.Add("りんご")
        ' The header and then each row are written in Shift_JIS into folder under the given file
        ' name, with every field quoted.
        Assert.True(clsData.dt_outCSV(dt, "out.csv", "出力", folder, True))
        Assert.Equal({"""名前""", """りんご"""}, IO.File.ReadAllLines(IO.Path.Combine(folder, "out.csv"), Text.Encoding.GetEncoding("Shift_JIS")))
        IO.Directory.Delete(folder, True)
    End Sub
End Class
