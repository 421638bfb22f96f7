' Imports a CSV or text file into a new database table. The user picks one file by dialog,
' double-click or drag-and-drop. A preview lists each field of the file's first line as a grid
' row, where the user names it, sets its type and length and ticks it for import. Registering
' first validates the grid and creates the table, then reads the file line by line and inserts
' every line inside one transaction. The grid rows are the shared state between the steps: row N
' describes field N of every line, for both the CREATE TABLE and the INSERT statements.
Option Explicit On
Public Class fImport
    Private objDb As clsDb

    ''' <summary>
    ''' The form-level connection is opened here and is used only for the table-existence check and
    ''' CREATE TABLE; the import itself opens its own connection.
    ''' </summary>
    Private Sub fImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objDb = New clsDb()
        If objDb.getConn() = False Then
            MessageBox.Show("DBへ接続出来ません。パラメータを確認して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End If
    End Sub
    Private Sub cmdFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileName.Click
        fileSelect()
    End Sub
    Private Sub txtFileName_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFileName.DoubleClick
        fileSelect()
    End Sub
    ''' <summary>
    ''' Only a single dropped path is accepted; it is just copied into the file name box, and
    ''' nothing is read until the preview is requested.
    ''' </summary>
    Private Sub fImport_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop
        Dim aFile() As String

        aFile = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        If aFile.Length <> 1 Then
            MessageBox.Show("複数のファイルを一括でインポートすることは出来ません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        txtFileName.Text = aFile(0)
    End Sub
    ''' <summary>
    ''' Offers a copy effect only for file-list data, so other dragged content cannot be dropped on
    ''' the form.
    ''' </summary>
    Private Sub fImport_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub cmdShowBody_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowBody.Click

        If check_BeforeShowBody() = False Then
            Exit Sub
        End If

        showBody()

    End Sub
    ''' <summary>
    ''' check_BeforeDBUpdate must succeed first because it also creates the target table that
    ''' updateFileData truncates and fills.
    ''' </summary>
    Private Sub cmdRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegist.Click

        If check_BeforeDBUpdate() = False Then
            Exit Sub
        End If

        txtCnt.Text = "0"
        updateFileData(Me.txtFileName.Text)
        MessageBox.Show("CSVデータをインポートしました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub fImport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The connection is closed only when getConnState returns 0; the reference is released
        ' either way.
        If objDb Is Nothing = False Then
            If objDb.getConnState() = 0 Then
                objDb.closeConn()
            End If
            objDb = Nothing
        End If
    End Sub

    Private Sub fileSelect()

        Dim objDlg As New OpenFileDialog
        With objDlg
            .Title = "CSVファイルの選択"
            .CheckFileExists = True
            .RestoreDirectory = True
            .Filter = "CSV形式(*.csv)|*.csv|テキスト形式(*.txt)|*.txt"
            .DefaultExt = ".csv"
            .Multiselect = False
            .FileName = ""  '前回入力したファイル名表示防止
            If .ShowDialog() = DialogResult.OK Then
                'インポート元CSVファイル入力
                Me.txtFileName.Text = .FileName
            End If
        End With
        objDlg.Dispose()
    End Sub
    ''' <summary>
    ''' Validates the file and table name before the preview. It returns False after showing a
    ''' message at the first failing check.
    ''' </summary>
    Private Function check_BeforeShowBody() As Boolean
        Dim objDt As DataTable
        Dim sSql As String
        Dim sExt As String


        If System.IO.File.Exists(txtFileName.Text) = False Then
            MessageBox.Show("CSVファイルを指定してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            ' The last four characters of the trimmed path are lowercased, so "data.CSV" yields
            ' ".csv" and passes, while "data.csv2" yields "csv2" and fails.
            sExt = Microsoft.VisualBasic.Right(txtFileName.Text.Trim(), 4).ToLower()
            If sExt <> ".csv" And sExt <> ".txt" Then
                MessageBox.Show("指定ファイルは読み込み可能な形式ではありません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If


        If txtTableName.Text.Length <= 0 Then
            MessageBox.Show("インポート先の新規テーブル名を入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            'テーブルの存在確認
            sSql = "SELECT * FROM `" & txtTableName.Text.Replace("`", "``") & "` WHERE 1=2 "
            objDt = New DataTable
            ' WHERE 1=2 returns no rows. A successful query therefore only proves that the table
            ' already exists, and a new table name is required.
            If objDb.execQuery(sSql, objDt, "") = True Then
                MessageBox.Show("インポート先のテーブル名が、既に存在しています。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds one grid row per field of the file's first line, with defaults of VARCHAR, length 10,
    ''' 0 decimals and unticked, so the user must tick and adjust rows.
    ''' </summary>
    Private Sub showBody()

        Dim sLine As String
        Dim aryLine() As String
        Dim sr As System.IO.StreamReader

        Dim lp As Integer

        sLine = ""
        dgvList.Rows.Clear()

        sr = New System.IO.StreamReader(txtFileName.Text, System.Text.Encoding.Default)
        sLine = sr.ReadLine()
        sr.Close()
        sr.Dispose()
        ' An empty file has no fields to preview.
        If sLine Is Nothing Then Exit Sub

        ' Quotes are removed before splitting on commas, so a quoted comma still splits: "a,b",c
        ' becomes three fields a, b and c.
        aryLine = Split(sLine.Replace("""", ""), ",")
        For lp = 0 To aryLine.Length - 1
            dgvList.Rows.Add()
            dgvList.Rows(lp).Cells.Item("clmCHK").Value = False
            dgvList.Rows(lp).Cells.Item("clmCOL_NAME").Value = aryLine(lp)
            dgvList.Rows(lp).Cells.Item("clmCOL_VALUE").Value = aryLine(lp)
            dgvList.Rows(lp).Cells.Item("clmTYPE").Value = "VARCHAR"
            dgvList.Rows(lp).Cells.Item("clmLENGTH").Value = 10
            dgvList.Rows(lp).Cells.Item("clmDEC_POINT").Value = 0
            ' The 1-based row header matches the row numbers used in the validation messages.
            dgvList.Rows(lp).HeaderCell.Value = (lp + 1).ToString()
        Next
    End Sub
    ''' <summary>
    ''' Validates the ticked grid rows, builds the column list and runs CREATE TABLE. A True result
    ''' means the table now exists.
    ''' </summary>
    Private Function check_BeforeDBUpdate() As Boolean

        Dim pMax As Integer
        Dim sErrMsg As String
        Dim sSql As String
        Dim bCheckOn As Boolean
        Dim lp As Integer
        Dim lp2 As Integer

        Dim sColumns As String

        'チェックチェック
        bCheckOn = False
        sColumns = ""

        ' Cell values are compared with True through late binding; the preview initialises every
        ' tick cell to False.
        For lp = 0 To dgvList.Rows.Count - 1
            If dgvList.Rows(lp).Cells.Item("clmCHK").Value = True Then
                bCheckOn = True
            End If
        Next
        If bCheckOn = False Then
            MessageBox.Show("出力するカラムにチェックを入れて下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        '未入力チェック
        For lp = 0 To dgvList.Rows.Count - 1
            If dgvList.Rows(lp).Cells.Item("clmCHK").Value = True Then
                For lp2 = 0 To dgvList.Rows.Count - 1
                    If lp2 <> lp Then
                        ' Each ticked row's name is compared with all other rows, including
                        ' unticked ones, so an unticked row named "id" still blocks a ticked row
                        ' named "id".
                        If dgvList.Rows(lp).Cells.Item("clmCOL_NAME").Value = dgvList.Rows(lp2).Cells.Item("clmCOL_NAME").Value Then
                            MessageBox.Show(CStr(lp + 1) & "行目と " & CStr(lp2 + 1) & "行目のカラム名が重複しています。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If
                    End If
                Next

                If dgvList.Rows(lp).Cells.Item("clmCOL_NAME").Value.ToString.Length <= 0 Then
                    MessageBox.Show(CStr(lp + 1) & "行目のカラム名を入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If

                If dgvList.Rows(lp).Cells.Item("clmTYPE").Value.ToString.Length <= 0 Then
                    MessageBox.Show(CStr(lp + 1) & "行目のカラム型を設定して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                ' pMax is reused only as a parse target; only the length must be positive, while
                ' decimals only need to parse as an integer.
                If Integer.TryParse(dgvList.Rows(lp).Cells.Item("clmLENGTH").Value.ToString, pMax) = False Then
                    MessageBox.Show(CStr(lp + 1) & "行目の長さを入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                Else
                    If pMax <= 0 Then
                        MessageBox.Show(CStr(lp + 1) & "行目のカラム型を1以上に設定して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
                If Integer.TryParse(dgvList.Rows(lp).Cells.Item("clmDEC_POINT").Value.ToString, pMax) = False Then
                    MessageBox.Show(CStr(lp + 1) & "行目の小数点位置へ数値を入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                If dgvList.Rows(lp).Cells.Item("clmCHK").Value = False Then
                    Continue For
                End If

                If sColumns.Length > 0 Then sColumns = sColumns & ","
                ' Backticks in a column name are doubled so that the name stays inside one quoted
                ' identifier.
                sColumns = sColumns & vbCrLf & " `" & dgvList.Rows(lp).Cells.Item("clmCOL_NAME").Value.ToString.Replace("`", "``") & "` "
                sColumns = sColumns & " " & dgvList.Rows(lp).Cells.Item("clmTYPE").Value.ToString
                ' DATETIME gets no size. Other types get the length, plus the decimals when their
                ' text is not "0": DECIMAL, 10, 2 gives " `price`  DECIMAL(10,2)", and VARCHAR,
                ' 10, 0 gives VARCHAR(10).
                If dgvList.Rows(lp).Cells.Item("clmTYPE").Value.ToString <> "DATETIME" Then
                    sColumns = sColumns & "(" & dgvList.Rows(lp).Cells.Item("clmLENGTH").Value.ToString
                    If dgvList.Rows(lp).Cells.Item("clmDEC_POINT").Value.ToString <> "0" Then
                        sColumns = sColumns & "," & dgvList.Rows(lp).Cells.Item("clmDEC_POINT").Value.ToString
                    End If
                    sColumns = sColumns & ")"
                End If
            End If
        Next


        '新規テーブル作成
        sSql = ""
        sSql = sSql & vbCrLf & "  CREATE TABLE `" & txtTableName.Text.Replace("`", "``") & "` ("
        sSql = sSql & sColumns
        sSql = sSql & vbCrLf & "  ) ENGINE = InnoDB"

        sErrMsg = ""
        ' A return of -1 from execCommand is treated as failure, and the import is not started.
        If objDb.execCommand(sSql, sErrMsg) = -1 Then
            MessageBox.Show("インポート用テーブル作成に失敗しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Inserts every line of the file into the new table with one INSERT per line. Failed lines are
    ''' collected and reported together after the commit.
    ''' </summary>
    Private Sub updateFileData(ByVal sFileName As String)
        Dim lngCnt As Long
        Dim sErr As String
        Dim sLine As String
        Dim asColumns() As String
        Dim asValues() As String
        Dim aColType() As Boolean
        Dim objDb As clsDb
        Dim sSql As String
        Dim sValues As String
        Dim sInsert As String
        Dim sr As System.IO.StreamReader
        Dim lp As Integer

        lngCnt = 0
        sErr = ""

        ' Both arrays are indexed like the grid rows, which are in turn indexed like the fields of
        ' a line, so index lp ties the grid row, column name and CSV field together.
        ReDim asColumns(dgvList.Rows.Count - 1)
        ReDim aColType(dgvList.Rows.Count - 1)
        For lp = 0 To dgvList.Rows.Count - 1
            asColumns(lp) = CStr(dgvList.Rows(lp).Cells.Item("clmCOL_NAME").Value)
            ' Only the exact type text "DECIMAL" marks a column as numeric; it decides whether a
            ' missing or empty field becomes 0 or ''.
            If dgvList.Rows(lp).Cells.Item("clmTYPE").Value = "DECIMAL" Then
                aColType(lp) = False
            Else
                aColType(lp) = True
            End If
        Next

        ' This local connection shadows the form's field, so the transaction runs on a separate
        ' connection that is closed at the end of this method.
        objDb = New clsDb()
        objDb.getConn()

        'トランザクション開始
        objDb.beginTransaction()

        sSql = "TRUNCATE TABLE `" & txtTableName.Text.Replace("`", "``") & "`"
        ' A failed TRUNCATE is only logged, and the import carries on.
        If objDb.execCommand(sSql, "") = -1 Then
            clsData.writeLog("既存の" & txtTableName.Text & "テーブルデータ削除に失敗しました。", 2)
        End If

        sr = New System.IO.StreamReader(sFileName, System.Text.Encoding.Default)
        clsData.writeLog("CSVデータのインポートを開始しました。", 2)
        Do
            sLine = sr.ReadLine()
            If sLine Is Nothing Then
                Exit Do
            End If
            lngCnt = lngCnt + 1
            ' Lines are split in the same way as the preview, so field positions line up with the
            ' grid rows.
            asValues = Split(sLine.Replace("""", ""), ",")

            sSql = ""
            sInsert = ""
            sValues = ""
            ' The column list is rebuilt for every line, using the ticked rows in grid order, and
            ' it matches the order of the VALUES list built below.
            sSql = sSql & vbCrLf & "INSERT INTO `" & txtTableName.Text.Replace("`", "``") & "` ("
            For lp = 0 To dgvList.Rows.Count - 1
                If dgvList.Rows(lp).Cells.Item("clmCHK").Value = False Then
                    Continue For
                End If
                If sInsert.Length > 0 Then sInsert = sInsert & ","
                sInsert = sInsert & "`" & asColumns(lp).Replace("`", "``") & "`"
            Next
            sSql = sSql & sInsert
            sSql = sSql & vbCrLf & ") VALUES ("

            For lp = 0 To dgvList.Rows.Count - 1
                If dgvList.Rows(lp).Cells.Item("clmCHK").Value = False Then
                    Continue For
                End If
                If sValues.Length > 0 Then sValues = sValues & ","
                ' A line with fewer fields than the grid gets a default value: for a 3-field line,
                ' ticked row 4 receives '' or 0.
                If asValues.Length <= lp Then
                    If aColType(lp) = True Then
                        sValues = sValues & "''"
                    Else
                        sValues = sValues & "0"
                    End If
                Else
                    If asValues(lp).Length <= 0 Then
                        If aColType(lp) = True Then
                            sValues = sValues & "''"
                        Else
                            sValues = sValues & "0"
                        End If
                    Else
                        If aColType(lp) = True Then
                            ' Non-empty values are quoted as strings for both kinds of column;
                            ' backslashes and single quotes are doubled to keep the value inside
                            ' the literal.
                            sValues = sValues & "'" & asValues(lp).Replace("\", "\\").Replace("'", "''") & "'"
                        Else
                            sValues = sValues & "'" & asValues(lp).Replace("\", "\\").Replace("'", "''") & "'"
                        End If
                    End If
                End If
            Next
            sSql = sSql & sValues
            sSql = sSql & vbCrLf & ")"

            ' Any result other than exactly one affected row counts as a failure for that line,
            ' which is logged with its SQL.
            If objDb.execCommand(sSql, "") <> 1 Then
                sErr = sErr & lngCnt & "行目のデータ追加に失敗しました。" & vbCrLf
                clsData.writeLog(lngCnt & "行目のデータ追加に失敗しました。:" & sSql, 2)
            End If
            ' The count is shown every 50 lines while importing, and the total after the last line.
            If (lngCnt Mod 50) = 0 Then
                txtCnt.Text = CStr(lngCnt)
                Me.Refresh()
                Application.DoEvents()
            End If
        Loop
        ' Shows the final count, since the loop updates the box only on multiples of 50.
        txtCnt.Text = CStr(lngCnt)
        ' The commit runs after the last line, whether or not some inserts failed.
        objDb.commitTransaction()

        objDb.closeConn()
        objDb = Nothing
        clsData.writeLog("CSVデータのインポートを終了しました。", 2)
        sr.Close()
        sr.Dispose()

        ' The message lists every failed line number, collected during the loop.
        If sErr.Length > 0 Then
            MessageBox.Show("インポート時にエラーが発生しました。" & vbCrLf & sErr, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

End Class
