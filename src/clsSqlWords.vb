' Holds an ordered list of SQL words, each with an indent action, a word type and a line-feed
' setting, and finds the earliest one in a piece of text. The constructor fills the list through
' Add, which grows the array one slot per call. FindSqlWord scans that list in insertion order and
' returns a clsResultWord holding the matched word, its position and its length. Matching ignores
' case because it runs on the upper-cased text. Command words must not touch a letter, '@' or '_'
' on either side, while words of other types may sit anywhere. Entry 0 doubles as the no-match
' result, so the order of the init calls matters.
Option Explicit On
Option Strict On
'===============================================================================
Imports System.ComponentModel


''' <summary>
''' SQLで使用される文字を管理するクラス.
''' </summary>
''' <remarks>SQL編集制御の内部クラス</remarks>
Public Class clsSqlWords
	''' <summary>
	''' 管理下にあるSQLワードを示すオブジェクトリスト.
	''' </summary>
	''' <remarks></remarks>
    Private sqlWords() As clsSqlWord
    ''' <summary>
    ''' 保持中のワード数を返す.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("保持中のワード数"), Category(""), DefaultValue(""), DisplayName("Length")> _
    Public ReadOnly Property Length() As Integer
        Get
            ' Counts the entries added so far, including the fixed ones from init, so an instance
            ' built through New never reports zero.
            Return sqlWords.Length
        End Get
    End Property
    ''' <summary>
    ''' 指定されたインデックスのワードオブジェクトを返す.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("指定インデックスのワードオブジェクト"), Category(""), DefaultValue(""), DisplayName("Word")> _
    Default Public ReadOnly Property Word(index As Integer) As clsSqlWord
        Get
            ' Negative indexes, and indexes at or past Length, return Nothing instead of throwing,
            ' so callers must check the result.
            If index < 0 Or sqlWords.Length <= index Then
                Return Nothing
            End If
            Return sqlWords(index)
        End Get
    End Property
    ''' <summary>
    ''' クラスの新しいインスタンスを生成します.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The fixed list is built before any search can run, so FindSqlWord always has an entry at
        ' index 0 to fall back on.
        init()
    End Sub
    ''' <summary>
    ''' 事前定義のキーワード一覧を作成します.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub init()

        ' Kept first because FindSqlWord returns entry 0 as its no-match result. This entry is
        ' searched like the others, but its lowercase letters cannot match the upper-cased text.
        Add("None", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Normal, clsSqlWord.LineFeedType.None)

        ' Entries run roughly from longest to shortest. When two words match at the same position,
        ' the earlier entry wins, because FindSqlWord only replaces its best match on a strictly
        ' smaller index.
        Add("STR_TO_DATE", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("DATE_FORMAT", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)

        'SQL基本コマンド
        Add("SELECT", clsSqlWord.IndentAction.AddAfter, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.After)
        ' Words with None and None keep their position in the text but get no indent or line-break
        ' handling from their entry.
        Add("INSERT", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("UPDATE", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        ' Gets the same indent action as WHERE and FROM but no line-feed setting.
        Add("HAVING", clsSqlWord.IndentAction.DeleteBefore_AddAfter, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("VALUES", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("CREATE", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("COLUMN", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("DELETE", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("TABLE", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        ' RIGHT, INNER and LEFT break before themselves while JOIN has no setting, so in "LEFT
        ' JOIN" the break falls before LEFT only.
        Add("RIGHT", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)
        Add("ALTER", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        ' WHERE and FROM both end the previous indent and open a new one, and each starts a new
        ' line.
        Add("WHERE", clsSqlWord.IndentAction.DeleteBefore_AddAfter, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)
        Add("INNER", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)
        ' GROUP and ORDER break and drop the indent before themselves; the BY that follows has no
        ' settings of its own.
        Add("GROUP", clsSqlWord.IndentAction.DeleteBefore, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)
        Add("ORDER", clsSqlWord.IndentAction.DeleteBefore, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)

        Add("CAST", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("DROP", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("FROM", clsSqlWord.IndentAction.DeleteBefore_AddAfter, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)
        Add("INTO", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("LEFT", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)
        Add("JOIN", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        ' CASE opens an indent, each WHEN and ELSE starts a new line, and END drops the indent on
        ' a new line of its own.
        Add("CASE", clsSqlWord.IndentAction.AddAfter, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("WHEN", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)
        Add("THEN", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("ELSE", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)
        Add("LIKE", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("NULL", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        ' Uses the same indent and line-feed settings as SELECT.
        Add("SET", clsSqlWord.IndentAction.AddAfter, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.After)
        Add("END", clsSqlWord.IndentAction.DeleteBefore, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)


        'カラム関数，条件判定等(集計関数)
        Add("AND", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)
        ' Aggregate names are matched only as whole words. For example, SUM at 0 in "SUMMARY" is
        ' followed by 'M' and is rejected.
        Add("SUM", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("AVG", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("MAX", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("MIN", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("NOT", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        ' Short words are guarded by the same boundary checks. For example, IF inside "DIFF" is
        ' preceded by 'D' and is skipped.
        Add("IF", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("IS", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("ON", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("BY", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        ' Breaks before itself like AND. ORDER is listed earlier, so ORDER wins if both start at
        ' the same position.
        Add("OR", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.Before)
        Add("IN", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        ' Has the same text as the earlier ON entry. Ties keep the earlier entry, so FindSqlWord
        ' reports the first ON whenever this one matches.
        Add("ON", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)
        Add("AS", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Command, clsSqlWord.LineFeedType.None)


        ' Listed before "(" so that, in text like "COUNT()", the pair wins the tie at the same
        ' position and is returned as one two-character match.
        Add("()", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Symbol, clsSqlWord.LineFeedType.None)
        Add("/*", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Symbol, clsSqlWord.LineFeedType.None)
        ' The comment closer breaks the line after itself, while the opener has no line-feed
        ' setting.
        Add("*/", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Symbol, clsSqlWord.LineFeedType.After)
        ' The opening bracket adds an indent and breaks after itself; the closing bracket on the
        ' next entry undoes both by dropping the indent and breaking before itself.
        Add("(", clsSqlWord.IndentAction.AddAfter, clsSqlWord.WordType.Symbol, clsSqlWord.LineFeedType.After)
        Add(")", clsSqlWord.IndentAction.DeleteBefore, clsSqlWord.WordType.Symbol, clsSqlWord.LineFeedType.Before)
        ' No two-character operators are listed, so "<>" or ">=" is found one character at a time.
        Add("=", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Symbol, clsSqlWord.LineFeedType.None)
        Add("<", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Symbol, clsSqlWord.LineFeedType.None)
        Add(">", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Symbol, clsSqlWord.LineFeedType.None)
        'シングルクォート
        Add("'", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Symbol, clsSqlWord.LineFeedType.None)
        ' The comma breaks the line after itself, which puts each listed item on its own line.
        Add(",", clsSqlWord.IndentAction.None, clsSqlWord.WordType.Symbol, clsSqlWord.LineFeedType.After)
        '半角空白は除外する
    End Sub
    ''' <summary>
    ''' 指定パターンを追加します.
    ''' </summary>
    ''' <param name="word">パターン</param>
    ''' <remarks></remarks>
    Public Sub Add(ByVal word As String, _
                       Optional ByVal indentAction As clsSqlWord.IndentAction = clsSqlWord.IndentAction.DeleteBefore_AddAfter, _
                       Optional ByVal WordType As clsSqlWord.WordType = clsSqlWord.WordType.Command, _
                       Optional ByVal lineFeedType As clsSqlWord.LineFeedType = clsSqlWord.LineFeedType.After _
                       )
        Dim oldLength As Integer

        Try
            ' On the first call from init the array is not yet allocated, so reading Length throws
            ' and the Catch starts the count at 0.
            oldLength = sqlWords.Length
        Catch
            oldLength = 0
        End Try
        ' ReDim takes an upper bound, so passing the old length adds exactly one slot; for
        ' example, 3 entries become 4 and the new one sits at index 3. Preserve keeps the earlier
        ' entries in their order, which FindSqlWord relies on.
        ReDim Preserve sqlWords(oldLength)
        ' Duplicates are not checked, and the text is stored as given. Because searches run on
        ' upper-cased text, a word containing lowercase letters is never found.
        sqlWords(oldLength) = New clsSqlWord(word, indentAction, WordType, lineFeedType)

    End Sub
    ''' <summary>
    ''' 指定テキスト内にあるキーワードの開始位置と、キーワード名を得ます.<br/>
    ''' 最初に登場したキーワードが返されます.
    ''' </summary>
    ''' <param name="sqlText">検索対象のテキスト</param>
    ''' <param name="startIndex">検索開始位置</param>
    ''' <returns>キーワード情報</returns>
    ''' <remarks></remarks>
    Public Function FindSqlWord(ByVal sqlText As String, Optional ByVal startIndex As Integer = 0) As clsResultWord
		Dim result As clsResultWord = Nothing
		' A value of -1 means nothing accepted yet; otherwise this holds the smallest accepted
		' position, and selectedWordIndex holds the entry that produced it.
		Dim min As Integer = -1
		Dim selectedWordIndex As Integer = -1
		' This is not reset for each word. Each inner pass overwrites it, and it stays -1 when
		' startIndex is at or past the end of the text, because the inner loop then does not run.
		Dim foundIndex As Integer = -1

		' Each word gets its own scan for its first acceptable occurrence at or after startIndex.
		' For example, with "a.fromdate FROM t", FROM is found at 2 and rejected because 'd'
		' follows it. The next search starts at 4 and accepts FROM at 11.
		For wordIndex As Integer = 0 To sqlWords.Length - 1
            For index As Integer = startIndex To sqlText.Length - 1
                ' Upper-casing keeps the text's length, so positions found here are also valid in
                ' the original sqlText.
                foundIndex = sqlText.ToUpper().IndexOf(sqlWords(wordIndex).Word, index)
                ' This word does not occur again, so the inner loop ends with foundIndex at -1 and
                ' the word is not considered.
                If foundIndex = -1 Then
                    Exit For
                End If
                ' A match at position 0 has no preceding character to test.
                If foundIndex <> 0 Then
                    ' For Command words, a letter, '@' or '_' just before the match means it
                    ' belongs to a longer identifier, as with FROM in "XFROM". Symbol and Normal
                    ' words skip this test.
                    If isAlphabet(sqlText.Substring(foundIndex - 1, 1)) And sqlWords(wordIndex).Type = clsSqlWord.WordType.Command Then
                        '見つけた単語の前にアルファベットがある(その単語の前にもあるかもしれないので継続)
                        index = foundIndex + 1
                        foundIndex = -1
                        ' index was set to foundIndex + 1 and the For step adds one more, so the
                        ' next IndexOf starts two characters past the rejected match.
                        Continue For
                    End If
                End If
                ' A match that reaches the end of the text has no following character, so it is
                ' accepted as is. For example, FROM at 11 in a 15-character text gives 15 >= 15.
                If foundIndex + sqlWords(wordIndex).Length >= sqlText.Length Then
                    Exit For
                End If
                ' For Command words, a following letter, '@' or '_' rejects the match, and the
                ' scan goes on as at the preceding-character test. Otherwise the match is accepted
                ' and the inner loop ends.
                If isAlphabet(sqlText.Substring(foundIndex + sqlWords(wordIndex).Length, 1)) And sqlWords(wordIndex).Type = clsSqlWord.WordType.Command Then
                    index = foundIndex + 1
                    foundIndex = -1
                Else
                    Exit For
                End If
            Next
            ' The word is kept only if it matched and lies strictly before the best match so far,
            ' so on a tie the earlier list entry stays.
            If Not foundIndex = -1 And (min = -1 Or foundIndex < min) Then
                min = foundIndex
                selectedWordIndex = wordIndex
                ' Nothing can be found before startIndex, so a match there cannot be beaten and
                ' the remaining words are skipped.
                If min = startIndex Then
                    Exit For
                End If
            End If
        Next
        If min <> -1 Then
            ' The span length is the word's own length, since a match differs from the stored word
            ' only in case.
            result = New clsResultWord(sqlWords(selectedWordIndex), min, sqlWords(selectedWordIndex).Length)
        Else
            ' When no word matched, entry 0 is returned with Index and Length both -1, so callers
            ' must test Index before using the span.
            result = New clsResultWord(sqlWords(0), -1, -1)
        End If
        Return result
    End Function
    ''' <summary>
    ''' 指定されたテキストがアルファベットかを返す.
    ''' </summary>
    ''' <param name="oneChar">調査対象の文字</param>
    ''' <returns>
    ''' True   : アルファベット(関数では「関数名」を表す "@" もアルファベット扱い)
    ''' False   : 記号等
    ''' </returns>
    ''' <remarks></remarks>
    Private Function isAlphabet(ByVal oneChar As String) As Boolean
        Dim ascii As Integer = Asc(oneChar)
        ' Asc reads only the first character, and any longer string is counted as a letter
        ' outright. FindSqlWord always passes a single character.
        If oneChar.Length > 1 Then
            Return True
        End If
        '"@"をアルファベット扱いに修正(関数扱いにしたいけど・・・)
        If (65 <= ascii And ascii <= 90 _
        Or 97 <= ascii And ascii <= 122 _
		Or ascii = 64 _
        Or ascii = 95) Then
            ' Codes 65-90 and 97-122 are the ASCII letters, 64 is '@' and 95 is '_'. Digits are
            ' not included, so in "1AND" the AND at 1 still matches.
            Return True
        Else
            Return False
        End If
	End Function
	''' <summary>
	''' SQLワードの情報を示すクラス.
	''' </summary>
	''' <remarks></remarks>
	Public Class clsSqlWord
		''' <summary>
		''' SQLワードの属性を表す列挙体.
		''' </summary>
		''' <remarks></remarks>
		Public Enum WordType
			''' <summary>
			''' 命令語(小文字を大文字にする)
			''' </summary>
			''' <remarks></remarks>
			Command
			''' <summary>
			''' 記号
			''' </summary>
			''' <remarks></remarks>
			Symbol
			''' <summary>
			''' 通常記号
			''' </summary>
			''' <remarks></remarks>
			Normal
		End Enum
        ''' <summary>
        ''' SQLワードの検索結果に対して行われるべき動作を表す
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum IndentAction
            ''' <summary>
            ''' 検索ポイントの前に拡張スペースを空ける
            ''' </summary>
            ''' <remarks></remarks>
            AddBefore

            ''' <summary>
            ''' 検索ポイントの後ろに拡張スペースを空ける
            ''' </summary>
            ''' <remarks></remarks>
            AddAfter

            ''' <summary>
            ''' 検索ポイントの前の半角空白を消す
            ''' </summary>
            ''' <remarks></remarks>
            DeleteBefore

            ''' <summary>        
            ''' 検索ポイントの前後の半角空白を消す
            ''' </summary>
            ''' <remarks></remarks>
            DeleteBefore_AddAfter

            ''' <summary>
            ''' 検索ポイントの後ろの半角空白を消す
            ''' </summary>
            ''' <remarks></remarks>
            DeleteAfter

            ''' <summary>
            ''' 動作なし
            ''' </summary>
            ''' <remarks></remarks>
            None
        End Enum
		''' <summary>
		''' SQLワードの改行関連特性を報告するEnum
		''' </summary>
		''' <remarks></remarks>
		Public Enum LineFeedType
			''' <summary>
			''' 文字の後に改行コードを挿入
			''' </summary>
			''' <remarks></remarks>
			After
			''' <summary>
			''' 文字の前に改行コードを挿入
			''' </summary>
			''' <remarks></remarks>
			Before
			''' <summary>
			''' 文字の前後に改行コードを挿入
			''' </summary>
			''' <remarks></remarks>
			Both
			''' <summary>
			''' 改行コードを挿入しない
			''' </summary>
			''' <remarks></remarks>
			None
		End Enum
		''' <summary>
		''' このワードの内容
		''' </summary>
		''' <remarks></remarks>
        Private sWord As String
        ''' <summary>
		''' このワードに対してKeyUp時に行われる動作
        ''' </summary>
        ''' <remarks></remarks>
        Private ueIndentAction As IndentAction
		''' <summary>
		''' ワード属性
		''' </summary>
		''' <remarks></remarks>
		Private ueWordType As WordType
		''' <summary>
		''' 改行ポイント情報
		''' </summary>
		''' <remarks></remarks>
		Private ueLineFeedType As LineFeedType

		''' <summary>
		''' このワードの内容を返す.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DefaultValue(""), Description("SQLワード"), DisplayName("Word"), Category("")> _
		Public ReadOnly Property Word() As String
			Get
				Return sWord
			End Get
		End Property
        ''' <summary>
        ''' このワードに対してKeyUp時に行われる動作を得る.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue(IndentAction.None), Description("インデントの位置修正動作"), Category(""), DisplayName("Indent")> _
        Public ReadOnly Property Indent() As IndentAction
            Get
                Return ueIndentAction
            End Get
        End Property
        ''' <summary>
        ''' このワードの文字長を返す.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue(0), Description("ワードの文字長"), DisplayName("Length"), Category("")> _
		Public ReadOnly Property Length() As Integer
			Get
				' FindSqlWord uses this for both boundary tests and as the reported match length.
				Return sWord.Length
			End Get
		End Property
		''' <summary>
		''' 指定したワードの種類を返す.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<DefaultValue(0), Description("配色設定"), DisplayName("Type"), Category("")> _
		Public ReadOnly Property Type() As WordType
			Get
				' FindSqlWord applies its whole-word tests only when this value is Command.
				Return ueWordType
			End Get
		End Property
        ''' <summary>
        ''' キーワード出現時の改行を処理する設定
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue(0), Description("改行動作設定"), DisplayName("Color"), Category("")> _
        Public ReadOnly Property LineFeed() As LineFeedType
            Get
                Return ueLineFeedType
            End Get
        End Property
        ''' <summary>
		''' SQLを構成する文字の情報を示す.
		''' </summary>
		''' <param name="word"></param>
		''' <param name="wordType"></param>
		''' <remarks></remarks>
        Public Sub New(ByVal word As String, _
            Optional ByVal indentAction As IndentAction = IndentAction.DeleteBefore_AddAfter, _
            Optional ByVal wordType As WordType = WordType.Command, _
            Optional ByVal lineFeedType As LineFeedType = LineFeedType.After _
                        )
            ' Values are set only here and the class exposes no setters, so an entry cannot change
            ' after Add creates it.
            sWord = word
            ueIndentAction = indentAction
            ueWordType = wordType
            ueLineFeedType = lineFeedType
        End Sub
	End Class
	''' <summary>
	''' キーワード検索を行って返されるデータ.
	''' </summary>
	''' <remarks></remarks>
	Public Class clsResultWord
		''' <summary>
		''' 合致した SQLワードオブジェクト.
		''' </summary>
		''' <remarks></remarks>
		Private sqlWord As clsSqlWord
		''' <summary>
		''' 合致した文字列の位置情報を保持する内部変数.
		''' </summary>
		''' <remarks></remarks>
		Private iIndex As Integer
		''' <summary>
		''' 合致した文字列の文字位置を保持する内部変数.
		''' </summary>
		''' <remarks></remarks>
		Private iLength As Integer
		''' <summary>
		''' 合致した SQLワードオブジェクトを返す.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Category(""), DisplayName("Word"), Description("合致したSQLワード"), DefaultValue("")> _
		Public ReadOnly Property WordObject() As clsSqlWord
			Get
				Return sqlWord
			End Get
		End Property
		''' <summary>
		''' 合致した文字列の開始位置を返す.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Category(""), DisplayName("Index"), Description("渡し値テキスト内の合致テキスト開始位置"), DefaultValue("")> _
		Public ReadOnly Property Index() As Integer
			Get
				' This is -1 in the no-match result, where WordObject is entry 0 of the list.
				Return iIndex
			End Get
		End Property
		''' <summary>
		''' 合致した文字列の文字数を返す.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Category(""), DisplayName("Length"), Description("渡し値テキスト内の合致テキスト文字数"), DefaultValue("")> _
		Public ReadOnly Property Length() As Integer
			Get
				Return iLength
			End Get
		End Property

		''' <summary>
		''' クラスの新しいインスタンスを生成します.
		''' </summary>
		''' <param name="wordObject"></param>
		''' <param name="index"></param>
		''' <param name="length"></param>
		''' <remarks></remarks>
		Public Sub New(ByVal wordObject As clsSqlWord, ByVal index As Integer, ByVal length As Integer)
			' FindSqlWord builds this with the matched entry, its position and its length, or with
			' entry 0 and -1 for both numbers when nothing matched.
			sqlWord = wordObject
			iIndex = index
			iLength = length
		End Sub
	End Class
End Class
'===============================================================================
