''' <summary>
''' Shows a paged grid of Titles rows found by a query that WebSamp0507a builds, keeping the open
''' Oracle connection, the SQL text, its parameter list and the last result table in Session. On a
''' non-postback load with no connection it only logs on. Later non-postback loads run the search
''' when SQL is present and no result is cached. The search button clears the cache and sends the
''' user to WebSamp0507a, which writes p_strSQL and p_strParam and redirects back, so the next load
''' runs blnFind. Each grid page change queries the database again instead of reading the cached
''' table.
''' </summary>
Public Class WebSamp0507
    Inherits System.Web.UI.Page

#Region " Web フォーム デザイナで生成されたコード "

    '''<summary>
    '''  この呼び出しは、Web フォーム デザイナで必要です。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    'メモ: 次のプレースホルダ宣言は Web フォーム デザイナで必要です。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'この位置にユーザー コードを記述して、ページを初期化してください。
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            '初期表示
            lblMessage.Text = ""

            '初期処理
            If Session("p_oraConn") Is Nothing Then
                'DBログオン処理
                subOraConn()

            Else
                ' A Nothing SQL means no search has been set up yet, and a cached tblRst means
                ' results were already fetched in this session; in both cases no query runs.
                If Session("p_strSQL") Is Nothing Then
                    '何もしない
                ElseIf Session("tblRst") Is Nothing Then
                    '検索処理
                    blnFind()
                End If
            End If
        End If
    End Sub

    Private Sub subOraConn()
        '*******************************************************************************
        '*  機能      : Oracle DBへの接続し、Oracle DataBaseオブジェクトを取得する
        '*  機能説明  : Oracle Data objectの取得しする
        '*******************************************************************************

        Try
            Dim oraConn As New Oracle.DataAccess.Client.OracleConnection

            oraConn.ConnectionString = "Data Source=dotnet.magazine;User id=scott;Password=<password>"
            oraConn.Open()
            ' The open connection is reused by every later blnFind in this session and is disposed
            ' by Session_End in Global.
            Session("p_oraConn") = oraConn

        Catch ex As Exception
            lblMessage.Text = ex.Message
            ' Leaving the key as Nothing makes the next non-postback load try to log on again.
            Session("p_oraConn") = Nothing
        End Try
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        '検索実行処理
        Session("tblRst") = Nothing
        ' Clearing tblRst is what lets Page_Load call blnFind when the user comes back; the
        ' condition page overwrites p_strSQL when OK is pressed.
        Session("p_strSQL") = ""
        Response.Redirect("WebSamp0507a.aspx")
    End Sub

    Private Function blnFind() As Boolean
        '*******************************************************************************
        '*  機能      : Oracle Titleテーブルからの Objectの取得する
        '*  機能説明  : Oracle Titleからオブジェクトを取得する
        '*******************************************************************************
        Dim tblResult As New DataTable
        Dim dtmDate(1) As Date
        Dim oraCmd As Oracle.DataAccess.Client.OracleCommand = Nothing
        Dim oraRst As Oracle.DataAccess.Client.OracleDataReader = Nothing

        With Me
            Try
                '開始日付の保存
                dtmDate(0) = Date.Now

                '前処理
                Dim oraConn As Oracle.DataAccess.Client.OracleConnection = CType(Session("p_oraConn"), Oracle.DataAccess.Client.OracleConnection)
                oraCmd = New Oracle.DataAccess.Client.OracleCommand

                oraCmd.Connection = oraConn
                ' The SQL and its parameters come from Session, so blnFind relies on WebSamp0507a
                ' having stored both of them together.
                oraCmd.CommandText = CType(Session("p_strSQL"), String)

                '検索条件の設定
                Dim lstParam As List(Of String) = TryCast(Session("p_strParam"), List(Of String))
                If Not lstParam Is Nothing Then
                    For Each strParam As String In lstParam
                        ' Parameters get the names p0, p1 and so on from the running count, not
                        ' the names of the :pISBN style placeholders, so binding follows list
                        ' order. The order in WebSamp0507a must therefore match the order of the
                        ' placeholders in the SQL. A missing list adds no parameters.
                        oraCmd.Parameters.Add("p" & oraCmd.Parameters.Count, strParam)
                    Next
                End If

                oraRst = oraCmd.ExecuteReader()

                'ヘッダー行の設定
                Dim intCol As Integer
                ' Columns are added by name only, so they take the reader's column names, such as
                ' the Japanese aliases in the SELECT, and every value is stored as text.
                For intCol = 0 To oraRst.FieldCount - 1
                    '列名
                    tblResult.Columns.Add(oraRst.GetName(intCol))
                Next

                'データの設定
                While oraRst.Read
                    '各列データ
                    Dim rowResult As DataRow
                    rowResult = tblResult.NewRow
                    '列データの取得
                    For intCol = 0 To oraRst.FieldCount - 1
                        rowResult(intCol) = oraRst(intCol)
                    Next
                    tblResult.Rows.Add(rowResult)
                End While

                '取得したデータをDataBinding
                dgrdList.DataSource = tblResult
                dgrdList.DataBind()

                'データの保存
                Session("tblRst") = tblResult
                '終了日付の保存
                dtmDate(1) = Date.Now

            Catch ex As Exception
                lblMessage.Text = ex.Message
                ' Clearing the cache after a failure makes the next non-postback load run the
                ' search again.
                Session("tblRst") = Nothing
            Finally
                ' The reader can only exist once the command does, so it is closed inside this
                ' check; the connection is left open for later requests.
                If Not oraCmd Is Nothing Then
                    If Not oraRst Is Nothing Then oraRst.Close()
                    oraCmd.Dispose()
                End If
            End Try

        End With
    End Function

    ''' <summary>
    ''' The index must be set before blnFind because DataBind renders the page at CurrentPageIndex
    ''' from the newly queried table.
    ''' </summary>
    Private Sub dgrdList_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles dgrdList.PageIndexChanged
        '表示インデックスの設定
        dgrdList.CurrentPageIndex = e.NewPageIndex
        '再検索の実施
        blnFind()
    End Sub
End Class
