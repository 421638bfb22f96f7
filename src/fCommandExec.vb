' Drives a SQL editor window. SQL typed into a rich text box is coloured as it changes, can be
' reformatted with line breaks and tab indentation, and is split on semicolons and sent one
' statement at a time to a clsDb connection. Both the colouring and the formatting get their words
' from clsSqlWords.FindSqlWord, which returns the next known word at or after a position. The
' result of a statement starting with SELECT is bound to the grid, other statements report a
' count, and each outcome is prepended to the message box. The editor text is kept in My.Settings
' between sessions, and the connection is opened in Load, rebuilt after the connect dialog and
' closed when the form closes.
Imports System.Runtime.InteropServices

Public Class fCommandExec
    ''' <summary>
    ''' Connection wrapper created in Load and replaced by a new instance after the connection
    ''' dialog; every statement runs through it.
    ''' </summary>
    Private objDb As clsDb
    ''' <summary>
    ''' Set False by KeyDown when it consumes a Tab itself, read by KeyPress to drop the Tab
    ''' character, and reset to True at the end of every KeyPress.
    ''' </summary>
    Private isTabActived As Boolean
    ''' <summary>
    ''' Splitter distance captured in Load; Ctrl+R toggles between this value and the form height.
    ''' </summary>
    Private iDefaultHeight_gpbHeader As Integer
    Private objSqlWords As clsSqlWords
    ''' <summary>
    ''' Reentrancy guard for highlightString: its own selection and text edits raise TextChanged,
    ''' which calls it again, and this flag makes those nested calls return at once.
    ''' </summary>
    Private isNowHilightProcessing As Boolean
    ''' <summary>
    ''' Summary window shown after connecting; it is closed before the connection dialog and
    ''' recreated only when reconnecting succeeds.
    ''' </summary>
    Private objTableInfoForm As fDbSummary
    ''' <summary>
    ''' Win32 SendMessage declared with an Integer array as lParam, so an array of ints can be
    ''' passed to the native control.
    ''' </summary>
    <DllImport("User32.dll", EntryPoint:="SendMessage")> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam() As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Runs once at startup: opens the connection, records the splitter layout, shows the summary
    ''' window, loads the saved SQL and colours all of it. Errors while creating the connection
    ''' object or connecting are written both to the view and to the log file, and loading
    ''' continues.
    ''' </summary>
    Private Sub fCommandExec_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            objDb = New clsDb
        Catch _Exception As Exception
            Me.addLogView("DBオブジェクト生成時にエラーが発生しました。 Message:" & _Exception.Message & "  /StackTrace:" & _Exception.StackTrace)
            clsData.writeLog("DBオブジェクト生成時にエラーが発生しました。 Message:" & _Exception.Message & "  /StackTrace:" & _Exception.StackTrace, 2)
        End Try

        Try
            If objDb.getConn() Then
                Me.addLogView("接続しました。")
            Else
                Me.addLogView("接続に失敗しました。")
            End If
        Catch _Exception2 As Exception
            Me.addLogView("DBコネクション取得時にエラーが発生しました。 Message:" & _Exception2.Message & "  /StackTrace:" & _Exception2.StackTrace)
            clsData.writeLog("DBコネクション取得時にエラーが発生しました。 Message:" & _Exception2.Message & "  /StackTrace:" & _Exception2.StackTrace, 2)
        End Try

        Me.iDefaultHeight_gpbHeader = Me.SplitContainer1.SplitterDistance

        Me.objTableInfoForm = New fDbSummary
        Me.objTableInfoForm.Show()

        Me.objSqlWords = New clsSqlWords

        SendMessage(Me.txtSql.Handle, &HCB, 1, New Integer() {10})
        Me.txtSql.LanguageOption = RichTextBoxLanguageOptions.UIFonts


        Me.txtSql.Text = My.Settings.SQL_STRING
        ' Assigning Text above raises TextChanged, which colours only the span around the caret;
        ' this explicit full pass colours the whole restored text.
        Call Me.highlightString(True)
        Me.isTabActived = True
        Me.isNowHilightProcessing = False

        ' Shortcut hints go on a new line of each button caption and match the keys handled in
        ' KeyDown.
        Me.cmdExec.Text &= vbCrLf & "(F5)"
        Me.cmdWrite.Text &= vbCrLf & "(F12)"
        Me.cmdImport.Text &= vbCrLf & "(F11)"
        Me.cmdFormat.Text &= vbCrLf & "(F9)"
        Me.cmdColor.Text &= vbCrLf & "(F10)"
    End Sub

    ''' <summary>
    ''' Handles every keyboard shortcut. Each check is a separate If rather than an ElseIf, so every
    ''' block whose condition matches the key runs.
    ''' </summary>
    Private Sub fCommandExec_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim _iSelectionStart As Integer
        Dim _iSelectedLength As Integer
        Dim _iLineStart As Integer
        Dim _iLineEnd As Integer
        Dim _strTgt As String = ""

        'F5キー 又は Shift+Enter キー 又は Ctrl + E キー で実行
        If e.KeyCode = Keys.F5 Or (e.Shift And e.KeyCode = Keys.Enter) Or (e.KeyCode = Keys.E And e.Control) Then
            Call Me.execSql()

        End If


        If e.KeyCode = Keys.F12 Then
            Me.cmdWrite.PerformClick()
        End If

        If e.KeyCode = Keys.F11 Then
            Me.cmdImport.PerformClick()
        End If

        ' The selection is replaced by its uppercase form and the original start and length are
        ' selected again, so the same text stays selected for the next shortcut.
        If (e.KeyCode = Keys.F7 Or (e.KeyCode = Keys.U And e.Control)) AndAlso Me.txtSql.SelectedText.Length > 0 Then
            Call Me.getSelectedTextInEditor(_iSelectionStart, _iSelectedLength)

            Me.txtSql.SelectedText = Me.txtSql.SelectedText.ToUpper
            Me.txtSql.SelectionStart = _iSelectionStart
            Me.txtSql.SelectionLength = _iSelectedLength

        End If

        ' Same as the uppercase case, using ToLower.
        If (e.KeyCode = Keys.F8 Or (e.KeyCode = Keys.L And e.Control)) AndAlso Me.txtSql.SelectedText.Length > 0 Then
            Call Me.getSelectedTextInEditor(_iSelectionStart, _iSelectedLength)

            Me.txtSql.SelectedText = Me.txtSql.SelectedText.ToLower
            Me.txtSql.SelectionStart = _iSelectionStart
            Me.txtSql.SelectionLength = _iSelectedLength

        End If


        If e.KeyCode = Keys.F9 Then
            Call Me.formattingString()

        End If

        If e.KeyCode = Keys.F10 Then
            '選択中の文字色を変えょ
            Me.cmdColor.PerformClick()
        End If

        ' Ctrl+R moves the splitter to the form height or back to the saved distance. Any distance
        ' other than the saved one counts as moved, so a splitter dragged by hand is reset on the
        ' next press.
        If e.KeyCode = Keys.R And e.Control = True Then
            If Me.SplitContainer1.SplitterDistance = Me.iDefaultHeight_gpbHeader Then
                Me.SplitContainer1.SplitterDistance = Me.Height
            Else
                Me.SplitContainer1.SplitterDistance = Me.iDefaultHeight_gpbHeader

            End If

        End If

        ' When the Tab is handled here (indenting a selection or removing a tab before the caret),
        ' isTabActived is set False and the key is marked handled, so the editor does not insert
        ' the Tab (Mono inserts it on key down) and KeyPress discards the Tab character.
        If e.KeyCode = Keys.Tab Then
            Me.isTabActived = True

            Call Me.getSelectedTextInEditor(_iSelectionStart, _iSelectedLength)

            ' With a selection, every line in it gets a leading tab, or with Shift loses one, and
            ' the rewritten block is selected again. E.g. "a" LF "b" becomes tab "a" LF tab "b". A
            ' plain Tab with no selection leaves the flag True and unhandled, so the editor
            ' inserts it normally.
            If Me.txtSql.SelectedText.Length > 0 Then
                Me.isTabActived = False

                _strTgt = Me.setRowHeaderString(Me.txtSql.SelectedText, ControlChars.Tab, e.Shift)
                Me.txtSql.SelectedText = _strTgt
                Me.txtSql.SelectionStart = _iSelectionStart
                Me.txtSql.SelectionLength = _strTgt.Length

            ElseIf e.Shift Then
                ' Shift+Tab with no selection removes only a tab directly before the caret. The
                ' caret is explicitly moved back one place only when its start was above 1.
                Me.isTabActived = False

                If _iSelectionStart > 0 AndAlso Me.txtSql.Text.Substring(_iSelectionStart - 1, 1) = vbTab Then
                    Me.txtSql.Text = Microsoft.VisualBasic.Left(Me.txtSql.Text, _iSelectionStart - 1) & Me.txtSql.Text.Substring(_iSelectionStart)
                    If _iSelectionStart > 1 Then
                        Me.txtSql.SelectionStart = _iSelectionStart - 1

                    End If
                End If

            End If
            If Not Me.isTabActived Then e.Handled = True
        End If

        ' F1 or Ctrl+O adds "--" to the start of each line, or with Shift removes it. With a
        ' selection it works line by line like Tab; otherwise it works on the caret's line only.
        If e.KeyCode = Keys.F1 Or (e.KeyCode = Keys.O And e.Control) Then
            Call Me.getSelectedTextInEditor(_iSelectionStart, _iSelectedLength)

            If Me.txtSql.SelectedText.Length > 0 Then
                _strTgt = Me.setRowHeaderString(Me.txtSql.SelectedText, "--", e.Shift)
                Me.txtSql.SelectedText = _strTgt
                Me.txtSql.SelectionStart = _iSelectionStart
                Me.txtSql.SelectionLength = _strTgt.Length

            Else
                ' The caret's line starts after the last line feed before the caret.
                _iLineStart = Microsoft.VisualBasic.Left(Me.txtSql.Text, _iSelectionStart).LastIndexOf(ControlChars.Lf) + 1

                ' Searching from the caret finds the line feed that ends the caret's line; -1
                ' means the caret is on the last line.
                _iLineEnd = Me.txtSql.Text.IndexOf(ControlChars.Lf, _iSelectionStart)
                ' The target runs from the start of the caret's line up to the next line feed (or
                ' the end). Head and tail are kept unchanged.
                If _iLineEnd = -1 Then _iLineEnd = IIf(Me.txtSql.Text.Length > 0, Me.txtSql.Text.Length, 0)

                Dim _strHead As String = Microsoft.VisualBasic.Left(Me.txtSql.Text, _iLineStart)
                Dim _strTgt2 As String
                Dim _strTail As String = Me.txtSql.Text.Substring(_iLineEnd)

                _strTgt2 = Me.txtSql.Text.Substring(_iLineStart, _iLineEnd - _iLineStart)
                Me.txtSql.Text = _strHead & Me.setRowHeaderString(_strTgt2, "--", e.Shift) & _strTail

                ' The caret goes to the start of the edited line, because replacing Text loses the
                ' previous caret position.
                Me.txtSql.SelectionStart = _strHead.Length

            End If
        End If
    End Sub

    ''' <summary>
    ''' 現在選択されている文字列を取得します。
    ''' </summary>
    ''' <param name="iSelectionStart">選択開始位置;戻り値</param>
    ''' <returns>選択中文字列</returns>
    Private Function getSelectedTextInEditor(ByRef iSelectionStart As Integer, ByRef iSelectedLength As Integer) As String
        iSelectionStart = txtSql.SelectionStart
        iSelectedLength = Me.txtSql.SelectionLength
        Return Me.txtSql.SelectedText

    End Function

    ''' <summary>
    ''' Drops the Tab character when KeyDown has already acted on the Tab, and swallows the control
    ''' characters produced by the Ctrl shortcuts.
    ''' </summary>
    Private Sub fCommandExec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim _intASC As Integer = Asc(e.KeyChar)

        If e.KeyChar = ControlChars.Tab And Not Me.isTabActived Then e.Handled = True

        If _intASC = 18 Or _intASC = 21 Or _intASC = 12 Or _intASC = 5 Or _intASC = 15 Then
            '18 = Ctrl + R
            '21 = Ctrl + U
            '12 = Ctrl + L
            '05 = Ctrl + E
            '15 = Ctrl + O
            e.Handled = True

        End If

        ' Reset after every key press, so a later Tab is inserted normally unless KeyDown clears
        ' the flag again.
        Me.isTabActived = True
    End Sub

    Private Sub txtSql_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSql.TextChanged
        ' Every edit triggers a partial recolour around the caret, including the edits made by the
        ' formatter and the comment and indent shortcuts.
        Call Me.highlightString()

    End Sub

    Private Sub cmdFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFormat.Click
        Call Me.formattingString()

    End Sub

    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExec.Click
        Call execSql()

    End Sub

    Private Sub cmdImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        ' Each click opens a new, separate import window.
        Dim _objImportForm As fImport = New fImport
        _objImportForm.Show()

    End Sub


    Private Sub cmdColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColor.Click
        Me.highlightString(True)

    End Sub

    Private Sub cmdWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWrite.Click

        ' The export runs only when the grid has rows; a False result from dgv_outCSV is not
        ' logged.
        If Me.dgvList.RowCount <= 0 Then
            Me.addLogView("明細が表示されていないため、出力出来ません。")
            Exit Sub
        End If

        If clsData.dgv_outCSV(Me.dgvList, "明細一覧.csv", "明細一覧出力") Then
            Me.addLogView("明細表示を出力しました。")
        End If

    End Sub

    ''' <summary>
    ''' The old connection is closed and replaced after the dialog whether or not any setting
    ''' changed. If reconnecting fails, objTableInfoForm stays Nothing.
    ''' </summary>
    Private Sub cmdConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfig.Click

        Dim _fr As New fConnect

        '表示中のテーブル明細画面が表示されている場合は、一旦閉じる
        If Not Me.objTableInfoForm Is Nothing Then
            If Not Me.objTableInfoForm.IsDisposed Then
                Me.objTableInfoForm.Close()

            End If
        End If
        Me.objTableInfoForm = Nothing

        _fr.ShowDialog()

        '設定完了
        Me.objDb.closeConn()
        Me.objDb = Nothing
        Me.objDb = New clsDb

        If Me.objDb.getConn Then
            Me.objTableInfoForm = New fDbSummary
            Me.objTableInfoForm.Show()
            Me.addLogView("再接続しました。")

        Else
            Me.addLogView("再接続に失敗しました。")

        End If

    End Sub

    ''' <summary>
    ''' 行番号を付ける処理(CellPaintingイベントに発生)
    ''' </summary>
    Private Sub dgvList_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvList.CellPainting
        ' Row header cells of data rows (column index -1) are painted normally first, then the
        ' 1-based row number is drawn right-aligned inside a 2-pixel inset. Handled keeps the
        ' default painting from drawing over it.
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim _rctCell As Rectangle = e.CellBounds

            _rctCell.Inflate(-2, -2)

            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, e.CellStyle.Font, _rctCell, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)

            e.Handled = True

        End If

    End Sub

    Private Sub fCommandExec_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Saves the editor text for the next Load before the connection is closed.
        My.Settings.SQL_STRING = Me.txtSql.Text
        My.Settings.Save()

        Me.objDb.closeConn()

    End Sub
#Region "独自関数"
    ''' <summary>
    ''' 選択された文字列に対して先頭に指定された文字を追加(削除)する
    ''' </summary>
    ''' <param name="selectedString">対象の文字列</param>
    ''' <param name="addString">先頭に追加(削除)する文字</param>
    ''' <param name="IsDelete">True:削除 / False:追加</param>
    Private Function setRowHeaderString(ByVal selectedString As String, ByVal addString As String, ByVal IsDelete As Boolean) As String
        ' Splits on LF only, so a CR before each LF stays at the end of its line and the prefix
        ' goes right after the previous LF. Removal takes off one prefix per line, and only where
        ' the line begins with it. E.g. with "--" and IsDelete True, "--a" LF " --b" gives "a" LF
        ' " --b", because the second line starts with a space.
        Dim _strTmps As String()
        Dim _strTgt As String = ""
        Dim _int As Integer

        _strTmps = Split(selectedString, vbLf, -1, CompareMethod.Text)

        For _int = 0 To _strTmps.Length - 1
            If _int <> 0 Then _strTgt &= vbLf

            If IsDelete = False Then
                _strTgt &= addString & _strTmps(_int)
            Else
                '削除する場合、addStringの長さを判定しadStringと同じなら削除
                If _strTmps(_int).Length >= addString.Length AndAlso _strTmps(_int).Substring(0, addString.Length) = addString Then
                    _strTgt &= _strTmps(_int).Substring(addString.Length)
                Else
                    _strTgt &= _strTmps(_int)
                End If

            End If

        Next
        Return _strTgt

    End Function

    ''' <summary>
    ''' txtSqlに入っている文字列に対してハイライト表示
    ''' ハイライト対象文字の条件は以下を参照
    ''' 
    ''' [色の種類]
    ''' Black     :特に指定無し(下記以外)
    ''' Firebrick :コマンド
    ''' Blue      :記号
    ''' 
    ''' </summary>
    Private Sub highlightString(Optional ByVal isAllString As Boolean = False)
        ' Colours either all the text or only a span around the caret. The span starts at the last
        ' LF, tab, CRLF or space before the caret (0 if none) and ends at the first of these at or
        ' after the caret (the last index if none). E.g. in "SELECT a FROM b" with the caret at
        ' 10, inside FROM, the span runs from 8 to 13.
        If Me.isNowHilightProcessing = True Then Exit Sub

        Me.isNowHilightProcessing = True

        ' Both fonts come from the editor's current font, so only the weight changes.
        Dim _fntNormal As Font = New Font(Me.txtSql.Font, FontStyle.Regular)
        Dim _fntBold As Font = New Font(Me.txtSql.Font, FontStyle.Bold)
        Dim _objWordInfo As clsSqlWords.clsResultWord

        Dim _iSelectionStart As Integer = Me.txtSql.SelectionStart
        Dim _iScanPosStart As Integer
        Dim _iScanPosEnd As Integer
        Dim _iSelectedLength As Integer = Me.txtSql.SelectionLength
        Dim _iIndexLf As Integer
        Dim _iIndexTab As Integer
        Dim _iIndexCrLf As Integer
        Dim _iIndexSpace As Integer
        If isAllString Then
            _iScanPosStart = 0
            _iScanPosEnd = Me.txtSql.Text.Length - 1

        Else
            Dim _iScanFrom As Integer = _iSelectionStart
            If _iScanFrom > 0 Then _iScanFrom -= 1

            '改行を検索 前改行
            _iIndexLf = Me.txtSql.Text.LastIndexOf(ControlChars.Lf, _iScanFrom)

            'Tab(制御文字)を検索 前
            _iIndexTab = Me.txtSql.Text.LastIndexOf(ControlChars.Tab, _iScanFrom)

            '改行(CrLf)を検索 前改行
            _iIndexCrLf = Me.txtSql.Text.LastIndexOf(vbCrLf, _iScanFrom)

            '半角スペースを検索 前スペース
            _iIndexSpace = Me.txtSql.Text.LastIndexOf(" ", _iScanFrom)

            _iIndexLf = IIf(_iIndexLf < 0, 0, _iIndexLf)
            _iIndexTab = IIf(_iIndexTab < 0, 0, _iIndexTab)
            _iIndexCrLf = IIf(_iIndexCrLf < 0, 0, _iIndexCrLf)
            _iIndexSpace = IIf(_iIndexSpace < 0, 0, _iIndexSpace)

            _iScanPosStart = IIf(_iIndexTab > _iIndexLf, _iIndexTab, _iIndexLf)
            _iScanPosStart = IIf(_iIndexCrLf > _iScanPosStart, _iIndexCrLf, _iScanPosStart)
            _iScanPosStart = IIf(_iIndexSpace > _iScanPosStart, _iIndexSpace, _iScanPosStart)

            '--------------------------------------------
            '改行を検索 後改行
            _iIndexLf = Me.txtSql.Text.IndexOf(ControlChars.Lf, _iSelectionStart)

            'Tab(制御文字)を検索 後
            _iIndexTab = Me.txtSql.Text.IndexOf(ControlChars.Tab, _iSelectionStart)

            '改行(CrLf)を検索 後改行
            _iIndexCrLf = Me.txtSql.Text.IndexOf(vbCrLf, _iSelectionStart)

            '半角スペースを検索 後スペース
            _iIndexSpace = Me.txtSql.Text.IndexOf(" ", _iSelectionStart)

            _iIndexLf = IIf(_iIndexLf < 0, Me.txtSql.Text.Length - 1, _iIndexLf)
            _iIndexTab = IIf(_iIndexTab < 0, Me.txtSql.Text.Length - 1, _iIndexTab)
            _iIndexCrLf = IIf(_iIndexCrLf < 0, Me.txtSql.Text.Length - 1, _iIndexCrLf)
            _iIndexSpace = IIf(_iIndexSpace < 0, Me.txtSql.Text.Length - 1, _iIndexSpace)

            _iScanPosEnd = IIf(_iIndexTab < _iIndexLf, _iIndexTab, _iIndexLf)
            _iScanPosEnd = IIf(_iIndexCrLf < _iScanPosEnd, _iIndexCrLf, _iScanPosEnd)
            _iScanPosEnd = IIf(_iIndexSpace < _iScanPosEnd, _iIndexSpace, _iScanPosEnd)

        End If

        Me.txtSql.SelectionStart = 0
        Me.txtSql.SelectionLength = 0

        Dim _index As Integer
        For _index = _iScanPosStart To _iScanPosEnd
            ' FindSqlWord returns the next word at or after _index; a Word of "None" means no more
            ' words remain, so the rest of the scanned text is reset to black regular text (text typed
            ' after a word takes that word's style) and the scan stops early.
            _objWordInfo = Me.objSqlWords.FindSqlWord(Me.txtSql.Text, _index)
            If _objWordInfo.WordObject.Word = "None" Then
                Me.txtSql.Select(_index, _iScanPosEnd - _index + 1)
                Me.txtSql.SelectionColor = Color.Black
                Me.txtSql.SelectionFont = _fntNormal
                Exit For
            End If

            ' The gap between the scan position and the found word is reset to black regular text;
            ' its length is 0 when the word starts at the scan position.
            Me.txtSql.Select(_index, _objWordInfo.Index - _index)
            Me.txtSql.SelectionColor = Color.Black
            Me.txtSql.SelectionFont = _fntNormal

            Me.txtSql.Select(_objWordInfo.Index, _objWordInfo.Length)
            Select Case _objWordInfo.WordObject.Type
                Case clsSqlWords.clsSqlWord.WordType.Command
                    ' Command words are forced to uppercase. Replacing SelectedText raises
                    ' TextChanged, which the guard ignores, and collapses the selection, so the
                    ' word is selected again before it is styled.
                    If Me.txtSql.SelectedText <> Me.txtSql.SelectedText.ToUpper Then
                        Me.txtSql.SelectedText = Me.txtSql.SelectedText.ToUpper
                        Me.txtSql.Select(_objWordInfo.Index, _objWordInfo.Length)
                    End If
                    Me.txtSql.SelectionColor = Color.Firebrick
                    Me.txtSql.SelectionFont = _fntBold

                Case clsSqlWords.clsSqlWord.WordType.Symbol
                    Me.txtSql.SelectionColor = Color.Blue
                    Me.txtSql.SelectionFont = _fntBold

                Case clsSqlWords.clsSqlWord.WordType.Normal
                    Me.txtSql.SelectionColor = Color.Black
                    Me.txtSql.SelectionFont = _fntNormal

            End Select

            ' Setting _index to the word's last character lets Next step to the character just
            ' after the word. E.g. a word at 9 with length 4 sets 12, so the next search starts at
            ' 13.
            _index = _objWordInfo.Index + _objWordInfo.Length - 1
        Next

        ' Only the caret position is restored and the selection is collapsed.
        Me.txtSql.SelectionStart = _iSelectionStart
        Me.txtSql.SelectionLength = 0

        Me.isNowHilightProcessing = False

    End Sub

    ''' <summary>
    ''' Rebuilds the whole text word by word from FindSqlWord. Each word's IndentAction changes the
    ''' tab depth before or after the word, never below zero. Its LineFeedType adds a line feed plus
    ''' that many tabs before the word, after it or on both sides. Text after the last word is
    ''' copied as it is, and the result replaces the editor text and is recoloured in full.
    ''' </summary>
    Private Sub formattingString()
        Dim _intScanStartPos As Integer
        Dim _intIndent As Integer
        Dim _strAdd As String = ""
        Dim _blnIndentApplyOK As Boolean
        Dim _objWordInfo As clsSqlWords.clsResultWord
        Dim _iSelectedStart As Integer
        Dim _iSelectedLen As Integer
        Dim _strTgt As String = Me.txtSql.Text
        Dim _strRowStr As String = ""

        Dim _int As Integer

        _iSelectedStart = Me.txtSql.SelectionStart
        _iSelectedLen = Me.txtSql.SelectionLength

        _intScanStartPos = 0
        _intIndent = 0
        _blnIndentApplyOK = True

        Do
            _objWordInfo = Me.objSqlWords.FindSqlWord(_strTgt, _intScanStartPos)
            If _objWordInfo.WordObject.Word = "None" Then
                _strAdd &= _strTgt.Substring(_intScanStartPos)
                Exit Do

            End If

            ' Tabs and line feeds in the gap before each word are dropped, so the output's line
            ' breaks and indentation come only from the word rules below. A run of spaces closes up
            ' to one space.
            _strRowStr = Me.deleteSerialSpace(_strTgt.Substring(_intScanStartPos, _objWordInfo.Index - _intScanStartPos)).Replace(ControlChars.Tab, "")
            ' This flag is True at the start and right after an inserted line break, so the gap's
            ' leading space is trimmed there and a new line begins directly with its tabs.
            If _blnIndentApplyOK Then
                _strRowStr = Microsoft.VisualBasic.LTrim(_strRowStr)
                _blnIndentApplyOK = False
            End If

            '=== インデント等を調整するための処理 ===
            _strAdd &= _strRowStr

            '別行に表示しなければいけない場合は改行を実施しインデントも同時にはかる

            If _objWordInfo.WordObject.Indent = clsSqlWords.clsSqlWord.IndentAction.AddBefore Or _objWordInfo.WordObject.Indent = clsSqlWords.clsSqlWord.IndentAction.DeleteBefore Or _objWordInfo.WordObject.Indent = clsSqlWords.clsSqlWord.IndentAction.DeleteBefore_AddAfter Then
                ' DeleteBefore_AddAfter lowers the depth here and raises it again after the word.
                ' E.g. at depth 1 with a line feed before, the word sits at depth 0 and the text
                ' after it returns to depth 1.
                If _objWordInfo.WordObject.Indent = clsSqlWords.clsSqlWord.IndentAction.AddBefore Then
                    _intIndent += 1
                Else
                    '増加処理と減少処理が一緒に行われる場合も右辺に指定する

                    _intIndent = IIf(_intIndent > 0, _intIndent - 1, 0)
                End If

            End If
            If _objWordInfo.WordObject.LineFeed = clsSqlWords.clsSqlWord.LineFeedType.Before Or _objWordInfo.WordObject.LineFeed = clsSqlWords.clsSqlWord.LineFeedType.Both Then
                _strAdd &= ControlChars.Lf
                For _int = 0 To _intIndent - 1
                    _strAdd &= ControlChars.Tab

                Next
                _blnIndentApplyOK = True

            End If

            ' The word is written as WordObject.Word rather than copied from the source text.
            _strAdd &= _objWordInfo.WordObject.Word
            _blnIndentApplyOK = False

            If _objWordInfo.WordObject.Indent = clsSqlWords.clsSqlWord.IndentAction.AddAfter Or _objWordInfo.WordObject.Indent = clsSqlWords.clsSqlWord.IndentAction.DeleteAfter Or _objWordInfo.WordObject.Indent = clsSqlWords.clsSqlWord.IndentAction.DeleteBefore_AddAfter Then
                If _objWordInfo.WordObject.Indent = clsSqlWords.clsSqlWord.IndentAction.DeleteAfter Then
                    '減少処理だけの場合は代入する
                    _intIndent = IIf(_intIndent > 0, _intIndent - 1, 0)
                Else
                    _intIndent += 1
                End If

            End If
            If _objWordInfo.WordObject.LineFeed = clsSqlWords.clsSqlWord.LineFeedType.After Or _objWordInfo.WordObject.LineFeed = clsSqlWords.clsSqlWord.LineFeedType.Both Then
                _strAdd &= ControlChars.Lf
                For _int = 0 To _intIndent - 1
                    _strAdd &= ControlChars.Tab

                Next
                _blnIndentApplyOK = True

            End If

            ' Scanning resumes just after the word; a "None" result from FindSqlWord is the only
            ' exit from the loop.
            _intScanStartPos = _objWordInfo.Index + _objWordInfo.Length

        Loop

        Me.txtSql.Text = _strAdd

        Call Me.highlightString(True)

    End Sub

    ''' <summary>
    ''' 連続するスペース及び改行文字を削除する
    ''' </summary>
    Private Function deleteSerialSpace(ByVal str As String) As String
        ' Repeats both replacements until no double space and no line feed remain. E.g. "a" plus
        ' four spaces plus "b" becomes two spaces after the first pass and a single space after
        ' the second.
        Do
            str = str.Replace("  ", " ").Replace(vbLf, "")

            If str.IndexOf("  ") = -1 And str.IndexOf(ControlChars.Lf) = -1 Then Exit Do
        Loop

        Return str

    End Function

    ''' <summary>
    ''' Splits the editor text at every semicolon, including any inside literals or comments, and
    ''' runs each non-empty piece in order. Each line loses its tabs and outer spaces, lines
    ''' starting with "--" are skipped, and text from a later "--" onward is cut; the remaining
    ''' lines are joined with single spaces.
    ''' </summary>
    Private Sub execSql()
        Dim _strSql As String = Me.txtSql.Text
        Dim _strStatements As String()
        Dim _strTgt As String()
        Dim _strSql2 As String
        Dim _iIndex As Integer
        Dim _dt As DataTable
        Dim _strErrMsg As String

        _strStatements = Split(_strSql, ";", -1, CompareMethod.Text)
        _strErrMsg = ""
        For _index1 As Integer = 0 To _strStatements.Length - 1
            '複数行コメントを削除
            _strSql2 = ""
            _strTgt = Split(_strStatements(_index1), vbLf, -1, CompareMethod.Text)

            'コメント削除とスペース削除
            For _index2 As Integer = 0 To _strTgt.Length - 1
                _strTgt(_index2) = _strTgt(_index2).Replace(ControlChars.Tab, "").Trim
                If Microsoft.VisualBasic.Left(_strTgt(_index2), 2) = "--" Then Continue For

                If _strTgt(_index2).Length > 0 Then
                    '連結
                    _iIndex = _strTgt(_index2).IndexOf("--")
                    ' An index of 0 cannot occur here, because lines starting with "--" were
                    ' skipped above; only a positive index truncates the line.
                    If _iIndex > 0 Then
                        _strSql2 &= Microsoft.VisualBasic.Left(_strTgt(_index2), _iIndex) & " "

                    Else
                        _strSql2 &= _strTgt(_index2) & " "

                    End If

                End If

            Next
            'SELECT文かどうか判断
            '　SELECT	：SELECT文
            '　上記以外：ノーマル
            If _strSql2.Trim.Length > 0 Then
                Try
                    ' Only text whose first six characters are SELECT goes through execQuery;
                    ' anything else, such as a statement starting with a parenthesis, goes through
                    ' execCommand.
                    If Microsoft.VisualBasic.Left(_strSql2, 6) = "SELECT" Then
                        _dt = Nothing
                        _strErrMsg = ""
                        ' A failed SELECT is logged and the next statement still runs; only an
                        ' exception stops the remaining statements, through Exit For in the Catch.
                        If Not objDb.execQuery(_strSql2, _dt, _strErrMsg) Then
                            Me.addLogView("SELECT文の実行に失敗しました。 " & vbCrLf & _strErrMsg)
                            Continue For

                        End If

                        '明細を摘要
                        Call manualBindToDataGridView(_dt)

                        '明細一覧の行数を変更
                        Me.numLines.Value = _dt.Rows.Count

                        Me.addLogView("SELECT文を実行しました。")


                    Else
                        ' The value returned by execCommand is shown as the line count; -1 means
                        ' failure, and the message then arrives in _strErrMsg.
                        Me.numLines.Value = Me.objDb.execCommand(_strSql2, _strErrMsg)

                        If Me.numLines.Value <> -1 Then
                            Me.addLogView("SQLコマンドを実行しました。")

                        Else
                            Me.addLogView("SQLコマンドの実行に失敗しました。 " & vbCrLf & _strErrMsg)

                        End If

                    End If

                Catch _ex As Exception
                    Me.addLogView("SQLの実行に失敗しました。" & vbCrLf & _ex.Message)
                    Exit For

                End Try

            End If

        Next

    End Sub

    ''' <summary>
    ''' DataGridViewにデータテーブルをバインドする
    ''' </summary>
    ''' <param name="dt">バインドする内容のデータテーブル</param>
    Private Sub manualBindToDataGridView(ByRef dt As DataTable)
        ' Columns are built by hand from the table's column names and bound through
        ' DataPropertyName before the table is assigned as DataSource.
        Dim _Column As DataGridViewTextBoxColumn
        Dim _cellStyle As DataGridViewCellStyle

        Me.dgvList.DataSource = Nothing
        Me.dgvList.AutoGenerateColumns = False
        '・・・いったん既存の明細を削除
        Me.dgvList.Columns.Clear()

        'データテーブルの内容を映し出す
        For col As Integer = 0 To dt.Columns.Count - 1
            _Column = New DataGridViewTextBoxColumn
            _cellStyle = New DataGridViewCellStyle

            _Column.DataPropertyName = dt.Columns(col).ColumnName
            _Column.Name = dt.Columns(col).ColumnName
            _Column.HeaderText = dt.Columns(col).ColumnName
            Me.dgvList.Columns.Add(_Column)

        Next col
        Me.dgvList.AutoGenerateColumns = True
        Me.dgvList.DataSource = dt

    End Sub


    ''' <summary>
    ''' ログ用テキストボックスに任意の手法でログを追加する
    ''' </summary>
    ''' <param name="logText">ログとして保持する内容</param>
    Private Sub addLogView(ByVal logText As String)
        ' Each entry is stamped with the time of day and prepended, so the newest entry is at the
        ' top.
        logText = Date.Now.ToString("HH:mm:ss") & " " & logText & vbCrLf
        ' When the combined text would exceed MaxLength, the existing log keeps only as many
        ' leading characters (the newest entries) as fit beside the new entry.
        If (Me.txtMsg.Text & logText).Length > Me.txtMsg.MaxLength Then
            ' E.g. with MaxLength 100 and a new entry of 30 characters, the old log is cut to its
            ' first 70 characters.
            Me.txtMsg.Text = Microsoft.VisualBasic.Left(Me.txtMsg.Text, Math.Max(0, Me.txtMsg.MaxLength - logText.Length))
        End If

        '先頭に追加
        Me.txtMsg.Text = logText & Me.txtMsg.Text

    End Sub

#End Region

End Class
