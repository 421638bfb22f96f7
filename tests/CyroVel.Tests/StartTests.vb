<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Sub MainWindowConnectsAndOpensDbSummary()
        ResetSettings()
        Sql("DROP TABLE IF EXISTS start_items")
        Sql("CREATE TABLE start_items (id INT)")

        ' Uses the default instance from My.Forms, the one the program starts with, rather than a
        ' new fCommandExec.
        Dim main As fCommandExec = CyroVel.My.MyProject.Forms.fCommandExec
        main.Show()
        Pump()
        Try
            Assert.Contains("接続しました。", main.txtMsg.Text)
            Dim summary As fDbSummary = Opened(Of fDbSummary)()
            Dim tables = summary.dgvTables.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString())
            Assert.Contains("start_items", tables)
        Finally
            ' Closes the main window and the summary in Finally, so a failed assert leaves no
            ' window open for later tests.
            CloseAll()
        End Try
    End Sub
End Class
