''' <summary>
''' Holds shared helpers for Windows Forms screens, covering null-tolerant conversion of database
''' values, month-end and Japanese-era date formatting, rounding by a code, reading an index from a
''' control's name, CSV export of a grid or DataTable, normalising address text, and a monthly log
''' file. No method keeps state between calls; each result comes from its arguments, the current
''' culture, the clock or My.Settings.LOG_LEVEL. clsDb reports connection and SQL failures through
''' writeLog.
''' </summary>
Public Class clsData
    Enum dateStringType
        Normal_Full = 1
        JP_Full_with_Nengou = 2
        JP_Full_without_Nengou = 3
        JP_Full_without_Nengou_PerSlash = 4
        Year_Normal = 5
        Year_JP = 6
        Month = 7
        Day = 8
        Nengou = 9
    End Enum

    ''' <summary>
    ''' Returns True when every character's Asc value is within 0 to 255. Asc uses the thread's ANSI
    ''' code page, so a double-byte character gives a value outside that range and stops the loop.
    ''' An empty string gives True.
    ''' </summary>
    Public Shared Function isNarrow(ByVal sStr As String) As Boolean
        Dim b As Boolean = True
        Dim t As Integer
        Dim idx As Integer
        For idx = 1 To Len(sStr)
            t = Asc(Mid(sStr, idx, 1))
            If t < 0 Or t > 255 Then
                b = False
                Exit For
            End If
        Next
        isNarrow = b
    End Function

    ''' <summary>
    ''' Formats the date as the 1st of its month, parses it back, adds a month and subtracts a day.
    ''' For example, 2024-02-15 becomes 2024/02/01, then 2024/03/01, then 2024/02/29. If parsing
    ''' fails, the result is Date.MinValue.
    ''' </summary>
    Public Shared Function getLastDay(ByVal dDate As Date) As Date
        Dim oDate As Date = Nothing
        If Date.TryParse(dDate.ToString("yyyy/MM/01"), oDate) Then
            oDate = oDate.AddMonths(1)
            oDate = oDate.AddDays(-1)
        Else
        End If
        Return oDate
    End Function

    ''' <summary>
    ''' Works like the Date overload on a year and month given as text, so "2023" and "4" give
    ''' 2023/04/30. Text that does not parse as a date returns Date.MinValue.
    ''' </summary>
    Public Shared Function getLastDay(ByVal yyyy As String, ByVal mm As String) As Date
        Dim oDate As Date = Nothing
        If Date.TryParse(yyyy & "/" & mm & "/01", oDate) Then
            oDate = oDate.AddMonths(1)
            oDate = oDate.AddDays(-1)
        Else
        End If
        Return oDate
    End Function

    Public Shared Function getLastDayNum(ByVal yyyy As String, ByVal mm As String) As Integer
        Dim oDate As Date = Nothing
        If Date.TryParse(yyyy & "/" & mm & "/01", oDate) Then
            oDate = oDate.AddMonths(1)
            oDate = oDate.AddDays(-1)
        Else
        End If
        ' When parsing fails, oDate stays Date.MinValue (0001/01/01), so an invalid month returns
        ' 1 rather than throwing.
        Return Integer.Parse(oDate.ToString("dd"))
    End Function

    Public Shared Function getDateString(ByVal dDate As Date, eType As dateStringType) As String
        Dim sValue As String = ""
        Dim oJPCal As System.Globalization.CultureInfo
        ' A ja-JP culture with JapaneseCalendar makes "gg" print the era name and "yy" the year
        ' within the era. For 2020-03-05, "yy" is "02".
        oJPCal = New System.Globalization.CultureInfo("ja-JP")
        oJPCal.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar
        ' 1868/09/08 is the earliest date JapaneseCalendar supports. Any earlier date returns an
        ' empty string for every type, including the Gregorian formats.
        If dDate < Date.Parse("1868/09/08") Then Return ""

        Select Case eType
            Case dateStringType.Normal_Full
                sValue = dDate.ToString("yyyy/MM/dd")

            Case dateStringType.JP_Full_with_Nengou
                sValue = dDate.ToString("ggyy年MM月dd日", oJPCal)

            Case dateStringType.JP_Full_without_Nengou
                sValue = dDate.ToString("yy年MM月dd日", oJPCal)

            Case dateStringType.JP_Full_without_Nengou_PerSlash
                sValue = dDate.ToString("yy/MM/dd", oJPCal)

            ' Year_Normal, Month and Day use the current culture's calendar, not oJPCal. A value
            ' outside the enum matches no case and returns "".
            Case dateStringType.Year_Normal
                sValue = dDate.ToString("yyyy")

            Case dateStringType.Year_JP
                sValue = dDate.ToString("yy", oJPCal)

            Case dateStringType.Month
                sValue = dDate.ToString("MM")

            Case dateStringType.Day
                sValue = dDate.ToString("dd")

            Case dateStringType.Nengou
                sValue = dDate.ToString("gg", oJPCal)

        End Select

        Return sValue
    End Function

    Public Shared Function nullStr(ByVal sTmp As Object) As String
        Try
            ' Calling ToString on Nothing throws, so a Nothing argument leaves through the Catch
            ' as "" before the checks below.
            Dim str As String = sTmp.ToString()
            If IsDBNull(sTmp) Then
                sTmp = ""
            ElseIf sTmp Is Nothing Then
                sTmp = ""
            End If
            Return CStr(sTmp)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' DBNull, Nothing and any value that the late-bound comparison treats as equal to Nothing (for
    ''' example "") become 0. Text that Decimal.Parse rejects under the current culture also returns
    ''' 0. For example, "12.5" gives 12.5.
    ''' </summary>
    Public Shared Function nullNum(ByVal nTmp As Object) As Decimal
        Try
            If IsDBNull(nTmp) Then
                nTmp = 0
            ElseIf nTmp = Nothing Then
                nTmp = 0
            End If
            Return Decimal.Parse(CStr(nTmp))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' DBNull, Nothing and anything CDate cannot convert all return New Date (0001/01/01 00:00),
    ''' which isDateNull treats as null.
    ''' </summary>
    Public Shared Function nullDate(ByVal nTmp As Object) As Date
        Try
            If IsDBNull(nTmp) Then
                Return New Date
            ElseIf nTmp = Nothing Then
                Return New Date
            End If
            Return CDate(nTmp)
        Catch ex As Exception
            Return New Date
        End Try
    End Function

    Public Shared Function nullTime(ByVal nTmp As Object) As TimeSpan
        ' An unassigned TimeSpan is zero, so null input and any value that cannot be cast to
        ' TimeSpan give 00:00:00.
        Dim setDefault As TimeSpan
        Try
            If IsDBNull(nTmp) Then
                Return setDefault
            ElseIf nTmp = Nothing Then
                Return setDefault
            End If
            Return CType(nTmp, TimeSpan)
        Catch ex As Exception
            Return setDefault
        End Try
    End Function

    ''' <summary>
    ''' Only the last character of the control's name is read, so "txtQty3" gives 3 and "txtQty12"
    ''' gives 2. A blank name or a non-digit last character gives -1. A sender that is not a Control
    ''' throws, because DirectCast sits outside any Try.
    ''' </summary>
    Public Shared Function ctrl_getArrIndex(ByVal sender As Object) As Integer
        Dim sName As String = DirectCast(sender, Windows.Forms.Control).Name
        Dim iIndex As Integer
        If (sName.Trim.Length = 0) Then Return (-1)
        If (Integer.TryParse(Right(sName, 1), iIndex) = False) Then
            iIndex = (-1)
        End If
        Return iIndex
    End Function

    Public Shared Function isDateNull(ByVal dDate As Date) As Boolean
        If (dDate = Nothing) Then Return True
        If (Microsoft.VisualBasic.IsDBNull(dDate)) Then Return True
        ' Uses the same 1868/09/08 cutoff as getDateString, so any date treated as null here would
        ' format to "".
        If (dDate < Date.Parse("1868/09/08")) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' sRoundKbn "1" truncates, "2" rounds half up, "3" rounds up, and any other code truncates,
    ''' all at iDecimalPoint decimal places. The work is done on the absolute value and the sign is
    ''' restored afterwards, so negative numbers round away from or toward zero just as positive
    ''' ones do.
    ''' </summary>
    Public Shared Function getRoundNum(ByVal dNum As Decimal _
                                        , ByVal sRoundKbn As String _
                                        , Optional iDecimalPoint As Integer = 0) As Decimal
        Dim isMinusNum As Boolean
        Dim retNum As Decimal = 0
        Dim iKeta As Decimal
        isMinusNum = (dNum < 0)
        ' The scale factor: with 2 decimal places, iKeta is 100, and 2.345 with code "2" gives
        ' Int(234.5 + 0.5) / 100 = 2.35.
        iKeta = CDec(10 ^ iDecimalPoint)

        If (isMinusNum = True) Then
            dNum = Math.Abs(dNum)
        End If

        Select Case sRoundKbn
            Case "1"
                retNum = Math.Sign(dNum) * Int(Math.Abs(dNum) * iKeta) / iKeta
            Case "2"
                retNum = Math.Sign(dNum) * Int((Math.Abs(dNum) * iKeta) + 0.5) / iKeta
            Case "3"
                ' Adding just under 1 before Int raises any fractional part to the next unit. For
                ' example, 2.341 at 2 places gives Int(234.1 + 0.99999999999999) / 100 = 2.35.
                retNum = Math.Sign(dNum) * Int((Math.Abs(dNum) * iKeta) + 0.99999999999999) / iKeta
            Case Else
                retNum = Math.Sign(dNum) * Int(Math.Abs(dNum) * iKeta) / iKeta
        End Select

        ' Restores the sign removed above, so -2.345 with code "2" at 2 places gives -2.35.
        If (isMinusNum = True) Then
            retNum = retNum * -1
        End If
        Return (retNum)
    End Function

    ''' <summary>
    ''' Behaves the same as ctrl_getArrIndex: it takes the last character of the control name as the
    ''' index, or -1.
    ''' </summary>
    Public Shared Function getArrayIndex(ByVal sender As Object) As Integer
        Dim sName As String = DirectCast(sender, Windows.Forms.Control).Name
        Dim iIndex As Integer
        If (sName.Trim.Length = 0) Then Return (-1)
        If (Integer.TryParse(Right(sName, 1), iIndex) = False) Then
            iIndex = (-1)
        End If
        Return iIndex
    End Function

    ''' <summary>
    ''' Returns False when the grid is empty, when the dialog is cancelled or when writing fails. It
    ''' returns True only after the whole file is written. The chosen file is overwritten in
    ''' Shift_JIS. Every field, including headers, is wrapped in double quotes, and inner quotes are
    ''' doubled, so He said "hi" is written as "He said ""hi""".
    ''' </summary>
    Public Shared Function dgv_outCSV(ByRef dgvTmp As Windows.Forms.DataGridView _
                                        , Optional ByVal sFileName As String = "明細一覧.csv" _
                                        , Optional ByVal sDialogTitle As String = "明細一覧出力" _
                                         ) As Boolean
        dgv_outCSV = False
        Dim oDlg As New Windows.Forms.SaveFileDialog
        Dim i, j, iCols, iRows As Integer
        Dim sText As String

        Dim sw As System.IO.StreamWriter = Nothing

        If (dgvTmp Is Nothing) OrElse (dgvTmp.RowCount <= 0) Then
            MessageBox.Show("データを検索・表示して下さい。", sDialogTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Function
        End If

        With oDlg
            .Title = sDialogTitle
            .RestoreDirectory = True
            .CheckPathExists = True
            .Filter = "CSV形式(*.csv)|*.csv"
            .DefaultExt = ".csv"
            .FileName = sFileName
            If (.ShowDialog() = DialogResult.Cancel) Then
                Exit Function
            End If
            sFileName = .FileName
        End With

        Try
            iCols = dgvTmp.ColumnCount
            iRows = dgvTmp.RowCount

            sw = New System.IO.StreamWriter(sFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            For j = 0 To iRows - 1
                sText = ""
                ' The header is written inside the loop on its first pass, which the RowCount
                ' check above guarantees happens.
                If (j = 0) Then
                    For i = 0 To iCols - 1
                        sText = sText & IIf(i = 0, "", ",") & Chr(34) & dgvTmp.Columns(i).HeaderText.Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34)
                    Next
                    sw.WriteLine(sText)
                    sText = ""
                End If
                ' The grid's blank new-entry row is not data.
                If dgvTmp.Rows(j).IsNewRow Then Continue For
                For i = 0 To iCols - 1
                    ' An empty cell (Value Nothing) is written as an empty field.
                    sText = sText & IIf(i = 0, "", ",") & Chr(34) & Convert.ToString(dgvTmp(i, j).Value).Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34)
                Next
                sw.WriteLine(sText)

            Next
            sw.Close()

        Catch ex As Exception
            If sw IsNot Nothing Then sw.Close()
            MessageBox.Show("ファイル出力中にエラーが発生しました。処理を中断します。", sDialogTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Function
        End Try
        MessageBox.Show("CSVファイルを出力しました。", sDialogTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return (True)
    End Function

    ''' <summary>
    ''' In silent mode, no dialogs or messages appear, and the file goes to sDirectory plus
    ''' sFileName. A missing or empty directory makes it return False. Unlike dgv_outCSV, cancelling
    ''' the dialog returns True. An empty or Nothing table returns False. Fields are quoted like in
    ''' dgv_outCSV.
    ''' </summary>
    Public Shared Function dt_outCSV(ByRef dtTmp As System.Data.DataTable _
                                    , Optional ByVal sFileName As String = "明細一覧.csv" _
                                    , Optional ByVal sDialogTitle As String = "明細一覧出力" _
                                    , Optional ByVal sDirectory As String = "" _
                                    , Optional ByVal bIsDoSilent As Boolean = False _
                                    , Optional ByVal bIsOutputHeader As Boolean = True _
                                    ) As Boolean
        Dim encShiftJis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        dt_outCSV = False
        Dim oDlg As New Windows.Forms.SaveFileDialog
        Dim i, j, iCols, iRows As Integer
        Dim sText As String
        Dim sw As System.IO.StreamWriter

        Dim isOK As Boolean = True
        If (dtTmp Is Nothing) Then

            isOK = False

        ElseIf (dtTmp.Rows.Count <= 0) Then
            isOK = False
        End If

        If isOK = False Then
            If bIsDoSilent = False Then
                MessageBox.Show("データがありません。", sDialogTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Exit Function
        End If

        If (sDirectory.Length > 0) Then
            ' Adds the trailing backslash that the silent-mode path concatenation below relies on.
            If (sDirectory.Substring(sDirectory.Length - 1, 1) <> "\") Then
                sDirectory = sDirectory & "\"
            End If
            oDlg.InitialDirectory = sDirectory
        End If

        If (bIsDoSilent = False) Then
            With oDlg
                .Title = sDialogTitle
                .RestoreDirectory = True
                .CheckPathExists = True
                .Filter = "CSV形式(*.csv)|*.csv"
                .DefaultExt = ".csv"
                .FileName = sFileName
                If (.ShowDialog() = DialogResult.Cancel) Then
                    Return True
                End If
                sFileName = .FileName
            End With
        Else
            ' An empty sDirectory fails Directory.Exists, so silent mode needs a directory.
            If (System.IO.Directory.Exists(sDirectory) = False) Then
                Exit Function
            Else
                sFileName = sDirectory & sFileName
                If (sFileName.Length <= 0) Then Exit Function
            End If

        End If

        Try
            iCols = dtTmp.Columns.Count
            iRows = dtTmp.Rows.Count

            sw = New System.IO.StreamWriter(sFileName, False, encShiftJis)
            For j = 0 To (iRows - 1)
                sText = ""
                If (j = 0) And (bIsOutputHeader = True) Then
                    For i = 0 To (iCols - 1)
                        sText = sText & IIf(i = 0, "", ",") & Chr(34) & dtTmp.Columns(i).ColumnName.Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34)
                    Next
                    sw.WriteLine(sText)
                    sText = ""
                End If
                For i = 0 To (iCols - 1)
                    ' A DBNull item gives an empty string through ToString, so null columns become
                    ' "" fields.
                    sText = sText & IIf(i = 0, "", ",") & Chr(34) & dtTmp.Rows(j).Item(i).ToString.Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34)
                Next
                sw.WriteLine(sText)
            Next

            sw.Close()

        Catch ex As Exception
            If bIsDoSilent = False Then
                MessageBox.Show("ファイル出力中にエラーが発生しました。処理を中断します。", sDialogTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return (False)
        End Try
        If bIsDoSilent = False Then
            MessageBox.Show("CSVファイルを出力しました。", sDialogTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Return (True)
    End Function

    ''' <summary>
    ''' Normalises a Japanese address for comparison. It drops the 大字 and 字 markers, the 丁目 and 番地
    ''' suffixes and dash-like characters. It turns the kanji numerals 一 to 九 into digits, converts
    ''' hiragana to katakana and enlarges small kana. For example, "三丁目4-5" becomes "345".
    ''' </summary>
    Public Shared Function smoothingAddressString(ByVal Address As String) As String
        ' 大字 is removed before 字 so that the whole prefix goes, rather than leaving 大 behind.
        Address = Address.Replace("大字", "").Replace("字", "")

        Address = Address.Replace("丁目", "").Replace("番地", "").Replace("-", "").Replace("－", "").Replace("―", "").Replace("ー", "").Replace("‐", "")
        ' Only single numerals are mapped, so 十 is kept and "十二" becomes "十2".
        Address = Address.Replace("一", "1").Replace("二", "2").Replace("三", "3").Replace("四", "4").Replace("五", "5")
        Address = Address.Replace("六", "6").Replace("七", "7").Replace("八", "8").Replace("九", "9")

        Address = StrConv(Address, VbStrConv.Katakana)
        Address = Address.Replace("ッ", "ツ").Replace("ァ", "ア").Replace("ィ", "イ").Replace("ゥ", "ウ").Replace("ェ", "エ").Replace("ォ", "オ")
        Address = Address.Replace("ャ", "ヤ").Replace("ュ", "ユ").Replace("ョ", "ヨ")
        Return Address
    End Function

    Public Shared Function writeLog(Message As String, Optional LogLevel As Integer = 2) As Boolean
        Dim sCurDir As String = System.IO.Directory.GetCurrentDirectory
        ' The file name is the two-digit year and month, so March 2024 writes to "2403.log" in the
        ' current working directory, and a new file begins each month.
        Dim sLogFile As String = String.Format("{0}{1}.log", Right(Now.Year.ToString, 2), Right("00" & Now.Month.ToString, 2))
        Dim sw As System.IO.StreamWriter

        ' Lower numbers are more important. A message whose level is above My.Settings.LOG_LEVEL
        ' is dropped but still reported as True. clsDb logs connection failures at 1 and SQL
        ' failures at 5.
        If LogLevel > My.Settings.LOG_LEVEL Then
            Return True
        End If

        Try
            If Not (Right(sCurDir, 1) = "\") Then
                sCurDir = sCurDir & "\"
            End If
            sCurDir = sCurDir & sLogFile
            ' A new month's file first gets a creation line, then every call reopens it in append
            ' mode with code page 932, so nothing stays open between calls.
            If System.IO.File.Exists(sCurDir) = False Then
                sw = New System.IO.StreamWriter(sCurDir, False, System.Text.Encoding.GetEncoding(932))
                sw.WriteLine(Now.ToString("yyyy/MM/dd HH:mm:ss.ff") & " // ログファイル作成")
                sw.Close()
            End If
            sw = New System.IO.StreamWriter(sCurDir, True, System.Text.Encoding.GetEncoding(932))
            sw.WriteLine(Now.ToString("yyyy/MM/dd HH:mm:ss.ff") & " // " & Message)
            sw.Close()

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
End Class
