Imports Oracle.DataAccess.Client

' The logon dialog of 002 (frmSamp0401): jobs L1-L3.
Public Class LogonTests

    <Fact>
    Public Sub L1_OkOpensTheConnectionAndAFailedLogonKeepsTheDialogOpen()
        ' The dialog is created on Run's thread but kept here, so its connection can be used after
        ' Run returns. The wrong password fails, its error box is dismissed, and the still-open
        ' dialog takes the second logon.
        Dim dlg As frmSamp0401.frmSamp0401 = Nothing
        Dim result As DialogResult
        UI.Run(Sub()
                   dlg = New frmSamp0401.frmSamp0401
                   result = dlg.ShowDialog()
               End Sub,
               UI.Logon("wrong"),
               UI.Answer("frmSamp0401/cmdOK_Click:", DialogResult.OK),
               UI.Logon(UI.Password))
        Assert.Equal(DialogResult.OK, result)
        ' SELECT 1 succeeds only if p_oraConn was left open by the successful OK.
        Dim cmd As New OracleCommand With {.Connection = dlg.p_oraConn, .CommandText = "SELECT 1"}
        cmd.ExecuteNonQuery()
        dlg.p_oraConn.Dispose()
    End Sub

    <Fact>
    Public Sub L2_CancelClosesTheDialog()
        Dim result As DialogResult
        ' Cancel alone must close the dialog with DialogResult.Cancel.
        UI.Run(Sub() result = New frmSamp0401.frmSamp0401().ShowDialog(), Sub(f) UI.Click(f, "cmdCancel"))
        Assert.Equal(DialogResult.Cancel, result)
    End Sub

    <Fact>
    Public Sub L3_TextBoxIsGreenWhileItHasTheFocus()
        UI.Run(Sub() Call New frmSamp0401.frmSamp0401().ShowDialog(),
               Sub(f)
                   ' Moving the focus from txtUser to txtHost checks both handlers. The box that
                   ' loses focus returns to the window colour, and the new one turns green.
                   Dim user = UI.Find(f, "txtUser"), host = UI.Find(f, "txtHost")
                   user.Focus()
                   Assert.Equal(Color.LimeGreen, user.BackColor)
                   host.Focus()
                   Assert.Equal(SystemColors.Window, user.BackColor)
                   Assert.Equal(Color.LimeGreen, host.BackColor)
                   UI.Click(f, "cmdCancel")
               End Sub)
    End Sub

End Class
