Public Class fConnect

    ''' <summary>
    ''' FormLoad処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub fConnect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '設定を表示
        txtSERVER_NAME.Text = My.Settings.SERVER_NAME
        txtDB_NAME.Text = My.Settings.DB_NAME
        txtUSER_NAME.Text = My.Settings.USER_NAME
        txtPASSWORD.Text = My.Settings.PASSWORD
        Dim PORT As Decimal
        ' A non-numeric stored port leaves numPORT at its designer value; a parsed value outside 0
        ' to 65535 makes the Value assignment throw.
        If (Decimal.TryParse(My.Settings.PORT, PORT)) Then
            numPORT.Value = PORT
        End If

    End Sub

    ''' <summary>
    ''' 設定をファイル保存
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub saveConfig()

        My.Settings.SERVER_NAME = txtSERVER_NAME.Text
        ' Stored as text and read back in fConnect_Load with Decimal.TryParse, so 3306 is saved as
        ' "3306".
        My.Settings.PORT = numPORT.Value.ToString
        My.Settings.DB_NAME = txtDB_NAME.Text
        My.Settings.USER_NAME = txtUSER_NAME.Text
        My.Settings.PASSWORD = txtPASSWORD.Text
        'ファイル保存
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' 保存ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click

        '保存
        saveConfig()
        '閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without calling saveConfig, so any edits are discarded.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '閉じる
        Me.Close()
    End Sub
End Class
