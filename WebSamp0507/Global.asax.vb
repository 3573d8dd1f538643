Imports System.Web
Imports System.Web.SessionState

Public Class [Global]
    Inherits System.Web.HttpApplication

#Region " Web Form Designer Generated Code "

    'NOTE: 以下のプロシージャは Web フォーム デザイナで必要です。
    'コード エディタを使用して、以下を変更しないでください。
    Public Sub New()
        MyBase.New()

        'この呼び出しは Web フォーム デザイナで必要です。
        InitializeComponent()

        '初期化の処理はこの場所から行います。
    End Sub

    'Web フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Web フォーム デザイナで必要です。
    'コード エディタを使用して、以下を変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' アプリケーションが起動したときに発生します。

    End Sub

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' セッションが起動したときに発生します。

    End Sub

    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' 各リクエストの先頭で発生します。

    End Sub

    Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' セキュリティを使用しようとするときに発生します。

    End Sub

    Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)
        ' エラーが発生したときに発生します。

    End Sub

    ''' <summary>
    ''' Runs when a session ends and disposes the OracleConnection that WebSamp0507 keeps under
    ''' "p_oraConn", so the connection opened for the session does not stay open after it.
    ''' </summary>
    Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
        ' セッションが終了したときに発生します。
        ' セッションに保存したDB接続を解放する
        If Not Session("p_oraConn") Is Nothing Then CType(Session("p_oraConn"), Oracle.DataAccess.Client.OracleConnection).Dispose()

    End Sub

    Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)
        ' アプリケーションが終了したときに発生します。

    End Sub

End Class
