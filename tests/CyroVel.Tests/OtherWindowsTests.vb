Imports System.Reflection

Public Class OtherWindowsTests
    Implements IDisposable

    Public Sub New()
        ResetSettings()
        ' A second database with one table gives a switch of DB_NAME something to list.
        Sql("CREATE DATABASE IF NOT EXISTS cyrovel_other")
        Sql("CREATE TABLE IF NOT EXISTS cyrovel_other.other_items (id INT)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>
    ''' Clicks the settings button, records the five values the dialog showed joined with "|", and
    ''' then lets edit act on the dialog.
    ''' </summary>
    Private Function Configure(ByVal main As fCommandExec, ByVal edit As Action(Of fConnect)) As String
        Dim shown As String = ""
        WithDialogs(Sub() main.cmdConfig.PerformClick(),
                    Sub(d)
                        Dim dlg = DirectCast(d, fConnect)
                        shown = String.Join("|", dlg.txtSERVER_NAME.Text, dlg.numPORT.Value, dlg.txtDB_NAME.Text, dlg.txtUSER_NAME.Text, dlg.txtPASSWORD.Text)
                        edit(dlg)
                    End Sub)
        Return shown
    End Function

    <Fact>
    Sub SettingsDialogSavesReconnectsAndReopensSummary()
        Dim main = OpenMain()
        Dim shown = Configure(main, Sub(dlg)
                                        dlg.txtDB_NAME.Text = "cyrovel_other"
                                        dlg.cmdConnect.PerformClick()
                                    End Sub)
        ' Pumping lets the reconnect and the reopened summary window finish before the asserts.
        Pump()

        Assert.Equal("localhost|3306|salesmanager|root|", shown)
        Assert.Contains("再接続しました。", main.txtMsg.Lines(0))
        ' A fresh MySettings reads the saved file, which proves cmdConnect saved DB_NAME.
        Assert.Equal("cyrovel_other", New CyroVel.My.MySettings().DB_NAME)
        Dim summary = Opened(Of fDbSummary)()
        Assert.Equal("cyrovel_other", summary.txtDbName.Text)
        Assert.Equal("other_items", summary.dgvTables(0, 0).Value)
    End Sub

    <Fact>
    Sub SettingsDialogCancelKeepsValues()
        Dim main = OpenMain()
        Configure(main, Sub(dlg)
                            dlg.txtDB_NAME.Text = "cyrovel_other"
                            dlg.cmdCancel.PerformClick()
                        End Sub)
        ' Cancel leaves the saved DB_NAME as it was, yet the window still logs a reconnect.
        Assert.Equal("salesmanager", New CyroVel.My.MySettings().DB_NAME)
        Assert.Contains("再接続しました。", main.txtMsg.Lines(0))
    End Sub

    <Fact>
    Sub WrongPortFailsToReconnectAndLogsWhy()
        Dim main = OpenMain()
        Configure(main, Sub(dlg)
                            ' Port 1 makes the connection fail, which is logged both in txtMsg and
                            ' in the monthly log file.
                            dlg.numPORT.Value = 1
                            dlg.cmdConnect.PerformClick()
                        End Sub)
        Assert.Contains("再接続に失敗しました。", main.txtMsg.Lines(0))
        Dim log = IO.Path.Combine(IO.Directory.GetCurrentDirectory(), Now.ToString("yyMM") & ".log")
        ' Splitting on " // " leaves the last entry's message: the connection-failure note
        ' followed by the server's reason.
        Dim entries = IO.File.ReadAllText(log, Text.Encoding.GetEncoding("Shift_JIS")).Split({" // "}, StringSplitOptions.None)
        Assert.StartsWith("コネクション取得に失敗しました。:Unable to connect", entries.Last())
    End Sub

    <Fact>
    Sub SummaryListsColumnsOfClickedTable()
        Sql("DROP TABLE IF EXISTS summary_items")
        Sql("CREATE TABLE summary_items (id INT, name VARCHAR(20), price DECIMAL(10,2))")
        OpenMain()
        Dim summary = Opened(Of fDbSummary)()
        Dim row = summary.dgvTables.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value.ToString() = "summary_items").Index

        ' Invokes the protected OnCellClick on column 0 of that row, as a click on the table name
        ' would.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(summary.dgvTables, {New DataGridViewCellEventArgs(0, row)})

        ' Each column row shows the name and the type as the server reports it, such as int(11)
        ' for INT.
        Assert.Equal({"id int(11)", "name varchar(20)", "price decimal(10,2)"},
                     summary.dgvColumns.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & " " & r.Cells(1).Value))
    End Sub

    <Fact>
    Sub SummaryWithoutServerSaysSoAndCloses()
        CyroVel.My.MySettings.Default.PORT = "1"
        Dim summary As New fDbSummary
        ' With port 1, showing the summary raises exactly one failure message box, and once it is
        ' closed the window disposes itself.
        Assert.Equal({"接続に失敗しました。"}, WithDialogs(Sub() summary.Show(), Sub(d) d.Close()))
        Pump()
        Assert.True(summary.IsDisposed)
    End Sub
End Class
