''' <summary>
''' Builds the search query for the Titles table from the checked condition boxes and passes it to
''' WebSamp0507 through Session. Each checked box appends an AND clause with bind placeholders and
''' adds the matching values to a list in the same order. The first AND is then replaced by WHERE,
''' and the clauses are wrapped in a fixed SELECT ordered by ISBN. OK stores the SQL and the list
''' and returns to the results page; Cancel returns without changing Session.
''' </summary>
Public Class WebSamp0507a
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
            txtISBN.Text = ""
            txtName.Text = ""
            txtAuthor.Text = ""
            txtPrice.Text = ""
            txtPage.Text = ""
            txtSalesDate.Text = ""
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        '次の画面に遷移
        Dim strSQL As String = ""
        Dim lstParam As New List(Of String)

        'クエリーの作成
        If chkISBN.Checked Then
            strSQL &= " AND T.ISBN LIKE :pISBN"
            ' ISBN and title match as prefixes: input "4-7" becomes "4-7%".
            lstParam.Add(txtISBN.Text.Trim() & "%")
        End If
        If chkName.Checked Then
            strSQL &= " AND T.Title LIKE :pName"
            lstParam.Add(txtName.Text.Trim() & "%")
        End If
        If chkAuthor.Checked Then
            strSQL &= " AND (T.Authors LIKE :pAuthor1" & _
                      " OR T.Translators LIKE :pAuthor2" & _
                      " OR T.Supervisors LIKE :pAuthor3)"
            ' Each of the three author placeholders needs its own value, so the same "%name%"
            ' pattern is added three times and matches the text anywhere in any of the three
            ' columns.
            lstParam.Add("%" & txtAuthor.Text.Trim() & "%")
            lstParam.Add("%" & txtAuthor.Text.Trim() & "%")
            lstParam.Add("%" & txtAuthor.Text.Trim() & "%")
        End If
        If chkPrice.Checked Then
            ' The comparison operator is the dropdown's selected value, placed between the column
            ' and the placeholder.
            strSQL &= " AND T.Price " & cboPrice.SelectedValue.Trim & " :pPrice"
            lstParam.Add(txtPrice.Text.Trim)
        End If
        If chkPage.Checked Then
            strSQL &= " AND T.Pages " & cboPage.SelectedValue.Trim & " :pPage"
            lstParam.Add(txtPage.Text.Trim)
        End If
        If chkSalesDate.Checked Then
            strSQL &= " AND T.SalesDate " & cboSalesDate.SelectedValue.Trim & " TO_DATE(:pSalesDate,'YYYYMMDD') "
            ' CDate parses the entered text, and it is reformatted as eight digits so that it fits
            ' the 'YYYYMMDD' mask given to TO_DATE.
            lstParam.Add(Format(CDate(txtSalesDate.Text.Trim), "yyyyMMdd"))
        End If

        If strSQL.Length > 0 Then
            ' Substring(5) drops the leading " AND " of the first clause, so " AND T.Pages >
            ' :pPage" becomes "WHERE T.Pages > :pPage ". With no box checked, no WHERE is added
            ' and every row is selected.
            strSQL = "WHERE " & strSQL.Substring(5) & " "
        End If

        'SQL文の作成とセッション変数への設定
        strSQL = "SELECT T.ISBN,T.Title AS 書名,T.Authors AS 著者," & _
                 "T.Translators AS 翻訳,T.Supervisors AS 監修,TO_CHAR(T.SalesDate,'YYYY/MM/DD') AS 発行日," & _
                 "T.Price AS 価格,T.Pages AS 頁数 " & _
                 "FROM Titles T " & strSQL & _
                 "ORDER BY T.ISBN"

        'SQLの設定
        Session("p_strSQL") = strSQL
        ' The list is stored in the same order the placeholders were appended, which is the order
        ' blnFind binds them by.
        Session("p_strParam") = lstParam

        '次画面に遷移
        Response.Redirect("WebSamp0507.aspx")
    End Sub

    ''' <summary>
    ''' Cancel leaves p_strSQL as the search button set it, so the results page's load decides what
    ''' happens next.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '呼び出し元に処理を戻す
        Response.Redirect("WebSamp0507.aspx")
    End Sub

End Class
