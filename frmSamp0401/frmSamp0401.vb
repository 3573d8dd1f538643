' Login dialog that opens an Oracle connection from the host, user and password text boxes. On
' success it leaves the open connection in p_oraConn and closes with OK; on failure it shows the
' error and stays open for another try.
Imports Oracle.DataAccess.Client

Public Class frmSamp0401
    ''' <summary>
    ''' Nothing until the first OK click; each click assigns a new connection, which is open only if
    ''' Open succeeded.
    ''' </summary>
    Public p_oraConn As OracleConnection            'コネクション ハンドル

    '
    'OK ボタンがクリックされたとき
    '
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Dim sHost As String             'ホスト文字列
        Dim sUser As String             'ユーザー名
        Dim sPass As String             'パスワード

        ' Trimming also strips leading or trailing spaces from the password.
        sHost = txtHost.Text.Trim
        sUser = txtUser.Text.Trim
        sPass = txtPass.Text.Trim

        Try

            Me.Cursor = Cursors.WaitCursor

            '
            'コネクションを開く
            '

            p_oraConn = New OracleConnection()
            ' The builder quotes values containing separators, so a password like a;b cannot add
            ' extra keywords.
            Dim oBuilder As New System.Data.Common.DbConnectionStringBuilder
            oBuilder("Data Source") = sHost
            oBuilder("User ID") = sUser
            oBuilder("Password") = sPass
            p_oraConn.ConnectionString = oBuilder.ConnectionString
            p_oraConn.Open()

            ' Reached only when Open succeeds; any exception skips it, keeping the dialog shown.
            Me.DialogResult = DialogResult.OK

        Catch expt As Exception
            MessageBox.Show("frmSamp0401/cmdOK_Click:" & expt.Message _
                           , Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally
            ' Runs on both success and failure, so the wait cursor never sticks.
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    '
    '取消ボタンがクリックされたとき
    '
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

    '
    'テキストボックスがフォーカスを得たとき「緑色」
    '
    Private Sub subGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUser.GotFocus _
                                                                                       , txtPass.GotFocus _
                                                                                       , txtHost.GotFocus

        ' Late-bound property access on Object; it works because only text boxes are wired here.
        sender.backcolor = Color.LimeGreen

    End Sub

    '
    'テキストボックスがフォーカスを失ったとき「白色」
    '
    Private Sub subLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUser.LostFocus _
                                                                                       , txtPass.LostFocus _
                                                                                       , txtHost.LostFocus

        sender.backcolor = System.Drawing.SystemColors.Window

    End Sub

End Class
