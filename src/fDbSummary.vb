''' <summary>
''' Lists the tables of the configured MySQL schema and, when a table name is clicked, its columns
''' and types, by querying information_schema through a clsDb instance. The load handler creates
''' objDb and requires getConn to succeed before filling the table grid, and closes the form on
''' either failure. The click handler reuses that objDb and the saved DB_NAME setting to fill the
''' column grid.
''' </summary>
Public Class fDbSummary

    ''' <summary>
    ''' Created once in the load handler and shared by setTableName and the click handler.
    ''' </summary>
    Private objDb As clsDb

    ''' <summary>
    ''' FormLoad処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub fDbSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '設定を表示
        txtDbName.Text = My.Settings.DB_NAME


        'クラスのインスタンスを作る
        Try
            objDb = New clsDb()
        Catch ex As Exception
            MessageBox.Show("DBオブジェクト生成時にエラーが発生しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            clsData.writeLog("DBオブジェクト生成時にエラーが発生しました。 Message:" & ex.Message & "  /StackTrace:" & ex.StackTrace, 2)
            Me.Close()
            Exit Sub
        End Try

        Try
            ' A False result shows a message and closes the form, but unlike a thrown exception it
            ' writes nothing to the log.
            If Not objDb.getConn() Then
                MessageBox.Show("接続に失敗しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("DBコネクション取得時にエラーが発生しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            clsData.writeLog("DBコネクション取得時にエラーが発生しました。 Message:" & ex.Message & "  /StackTrace:" & ex.StackTrace, 2)
            Me.Close()
            Exit Sub
        End Try
        'テーブル一覧を表示
        setTableName()

    End Sub

    ''' <summary>
    ''' SQL文字列リテラル用にエスケープ
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function escapeSql(ByVal value As String) As String
        ' Nothing becomes an empty string, so the query gets an empty literal such as
        ' TABLE_SCHEMA=''.
        If value Is Nothing Then
            Return ""
        End If
        ' Escaping keeps the value inside the single-quoted literal the callers wrap around it.
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(value)
    End Function

    ''' <summary>
    ''' テーブル一覧表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setTableName()

        Dim strSQL As String = ""
        Dim errMsg As String = ""

        Dim dtData As System.Data.DataTable = Nothing

        strSQL &= ControlChars.NewLine & "  SELECT "
        strSQL &= ControlChars.NewLine & "      TABLE_NAME "
        strSQL &= ControlChars.NewLine & "  FROM information_schema.COLUMNS "
        strSQL &= ControlChars.NewLine & "  WHERE TABLE_SCHEMA='" & escapeSql(My.Settings.DB_NAME) & "'"
        ' COLUMNS holds one row per column, so grouping by TABLE_NAME leaves one row for each
        ' table that has columns.
        strSQL &= ControlChars.NewLine & "  GROUP BY TABLE_NAME "
        strSQL &= ControlChars.NewLine & "  ORDER BY TABLE_NAME "

        ' On failure dgvTables keeps whatever DataSource it had before.
        If Not objDb.execQuery(strSQL, dtData, errMsg) Then
            MessageBox.Show("テーブル一覧取得に失敗しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        dgvTables.DataSource = dtData

    End Sub

    ''' <summary>
    ''' テーブルセルクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvTables_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTables.CellClick

        Dim strSQL As String = ""
        Dim errMsg As String = ""
        Dim tableName As String

        Dim dtData As System.Data.DataTable = Nothing

        ' Header clicks report an index of -1, which Item would reject.
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then
            Exit Sub
        End If

        'クリックされたセルのデータ
        tableName = dgvTables.Item(e.ColumnIndex, e.RowIndex).Value.ToString
        ' A blank cell would only match no table, so the query is skipped.
        If tableName.Length = 0 Then
            Exit Sub
        End If

        strSQL &= ControlChars.NewLine & "  SELECT "
        strSQL &= ControlChars.NewLine & "      COLUMN_NAME,"
        strSQL &= ControlChars.NewLine & "      COLUMN_TYPE"
        strSQL &= ControlChars.NewLine & "  FROM information_schema.COLUMNS "
        strSQL &= ControlChars.NewLine & "  WHERE TABLE_SCHEMA='" & escapeSql(My.Settings.DB_NAME) & "'"
        strSQL &= ControlChars.NewLine & "      AND TABLE_NAME='" & escapeSql(tableName) & "' "
        ' ORDINAL_POSITION lists columns in their declared order.
        strSQL &= ControlChars.NewLine & "  ORDER BY ORDINAL_POSITION "

        If Not objDb.execQuery(strSQL, dtData, errMsg) Then
            MessageBox.Show("カラム一覧取得に失敗しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Replaces the column list of the previously clicked table.
        dgvColumns.DataSource = dtData

    End Sub
End Class
