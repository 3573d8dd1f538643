Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' WebSamp0507 (book search) on its host, started by WebSamp0507/host/start.sh: jobs B1-B5.
Public Class WebTests

    ' A browser with its own session on the site.
    Private Class Browser
        ''' <summary>
        ''' Each Browser has its own CookieContainer, so its session cookie is sent with every later
        ''' request.
        ''' </summary>
        Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
        ''' <summary>
        ''' Url is replaced after each response, so a postback goes to whichever page is shown now.
        ''' </summary>
        Public Url As New Uri("http://127.0.0.1:8507/WebSamp0507.aspx")
        Public Page As String

        ''' <summary>
        ''' Only the first GET is made here. B1 shows that this first visit is what runs the logon.
        ''' </summary>
        Public Sub New()
            Receive(client.GetAsync(Url).Result)
        End Sub

        ' Posts the form back with its hidden fields and the given name/value pairs; follows the redirect.
        Public Sub Post(ParamArray pairs() As String)
            ' Hidden inputs are matched only with attributes in exactly this order. Their
            ' HTML-encoded values are decoded before being posted back. ToDictionary throws if two
            ' hidden fields share a name.
            Dim fields = Regex.Matches(Page, "<input type=""hidden"" name=""(\w+)"" id=""\w+"" value=""([^""]*)""").Cast(Of Match).
                ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value))
            ' Pairs alternate name and value. A given name replaces a hidden field of the same
            ' name or adds a new one. An odd count fails at pairs(i + 1).
            For i = 0 To pairs.Length - 1 Step 2
                fields(pairs(i)) = pairs(i + 1)
            Next
            Receive(client.PostAsync(Url, New FormUrlEncodedContent(fields)).Result)
        End Sub

        Private Sub Receive(response As HttpResponseMessage)
            ' After HttpClient follows a redirect, RequestMessage holds the last request, so Url
            ' becomes the page that was actually returned.
            Url = response.RequestMessage.RequestUri
            Page = Text.Encoding.UTF8.GetString(response.Content.ReadAsByteArrayAsync().Result)
            Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        End Sub

        Public ReadOnly Property Message As String
            Get
                ' When there is no lblMessage span, the failed match's group is "", which is the
                ' value the tests expect for no message.
                Return Regex.Match(Page, "<span id=""lblMessage""[^>]*>([^<]*)</span>").Groups(1).Value
            End Get
        End Property

        ' The first cell of each of dgrdList's rows, header and pager left out.
        Public Function Isbns() As String()
            ' Skip(1) drops the header row. A row whose first cell has attributes or markup does
            ' not match and is never counted.
            Return Regex.Matches(Page, "<tr>\s*<td>([^<]*)</td>").Cast(Of Match).Skip(1).Select(Function(m) m.Groups(1).Value).ToArray()
        End Function

        ' From the list page: 検索, then OK on the criteria page with the given fields.
        Public Sub Search(ParamArray pairs() As String)
            ' The first post redirects to the criteria page. The second posts its fields with OK,
            ' which leads back to the list.
            Post("cmdSearch", "検索")
            Post(pairs.Concat({"cmdOK", "OK"}).ToArray())
        End Sub
    End Class

    Private Shared Sub Titles()
        UI.Sql("DELETE FROM Titles")
        ' The later tests depend on these values. For example, 山田 appears in B-1's third column
        ' and B-3's fifth column, and 鈴木 only in B-2's fourth column.
        UI.Sql("INSERT INTO Titles VALUES ('B-1', 'Visual Basic入門', '山田太郎', NULL, NULL, '2024/01/15', 1500, 300)")
        UI.Sql("INSERT INTO Titles VALUES ('B-2', 'Visual C#入門', 'Smith', '鈴木一郎', NULL, '2023/05/01', 2800, 450)")
        UI.Sql("INSERT INTO Titles VALUES ('B-3', 'SQL基礎', '佐藤', NULL, '山田花子', '2022/10/10', 3200, 520)")
    End Sub

    Private Shared Sub Shell(command As String)
        ' The root is four directories above the test output. The command goes inside single
        ' quotes for bash -c, so it must not contain one itself.
        Dim root = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
        Using p = Process.Start(New ProcessStartInfo("bash", "-c '" & command & "'") With {.WorkingDirectory = root, .UseShellExecute = False})
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub B1_FirstVisitLogsOnAndShowsAFailedLogon()
        ' With the server up, the first visit shows no message. After stopping it, a new session's
        ' first visit shows the connection error.
        Assert.Equal("", New Browser().Message)
        Shell("bash stubs/oracle-server.sh stop")
        Try
            Assert.Equal("Exception while connecting", New Browser().Message)
        Finally
            Shell("bash stubs/oracle-server.sh")
            ' Pooled connections to the stopped server are discarded, so later tests open fresh
            ' ones against the restarted server.
            Npgsql.NpgsqlConnection.ClearAllPools()
        End Try
    End Sub

    <Fact>
    Public Sub B2_SearchLeadsToTheCriteriaWithEmptyFields()
        Dim browser As New Browser
        browser.Post("cmdSearch", "検索")
        Assert.EndsWith("/WebSamp0507a.aspx", browser.Url.AbsolutePath)
        ' Six text inputs with no value attribute mean that every criteria field starts empty.
        Assert.Equal(6, Regex.Matches(browser.Page, "<input type=""text"" name=""txt\w+"" id=""txt\w+"" />").Count)
    End Sub

    <Fact>
    Public Sub B3_OkShowsTheMatchingTitles()
        Titles()
        Dim browser As New Browser
        browser.Search("chkName", "on", "txtName", "Visual")
        Assert.EndsWith("/WebSamp0507.aspx", browser.Url.AbsolutePath)
        Assert.Equal({"B-1", "B-2"}, browser.Isbns())
        ' NULL columns are shown as &nbsp; cells. A Search with no conditions then brings back all
        ' three titles.
        Assert.Contains("<td>B-1</td><td>Visual Basic入門</td><td>山田太郎</td><td>&nbsp;</td><td>&nbsp;</td><td>2024/01/15</td><td>1500</td><td>300</td>", browser.Page)
        browser.Search()
        Assert.Equal({"B-1", "B-2", "B-3"}, browser.Isbns())
    End Sub

    <Fact>
    Public Sub B3_EachConditionPicksItsRows()
        Titles()
        Dim browser As New Browser
        ' One session runs every case, since each Search starts from the list page. Traced: price
        ' >= 2800 keeps 2800 and 3200, giving B-2 and B-3. Page <= 450 keeps 300 and 450, giving
        ' B-1 and B-2. Name "Visual" together with price <= 1500 leaves only B-1.
        For Each c In {({"chkISBN", "on", "txtISBN", "B-3"}, {"B-3"}),
                       ({"chkAuthor", "on", "txtAuthor", "山田"}, {"B-1", "B-3"}),
                       ({"chkAuthor", "on", "txtAuthor", "鈴木"}, {"B-2"}),
                       ({"chkPrice", "on", "cboPrice", ">=", "txtPrice", "2800"}, {"B-2", "B-3"}),
                       ({"chkPage", "on", "cboPage", "<=", "txtPage", "450"}, {"B-1", "B-2"}),
                       ({"chkSalesDate", "on", "cboSalesDate", "=", "txtSalesDate", "2023/05/01"}, {"B-2"}),
                       ({"chkName", "on", "txtName", "Visual", "chkPrice", "on", "cboPrice", "<=", "txtPrice", "1500"}, {"B-1"})}
            browser.Search(c.Item1)
            Assert.Equal(c.Item2, browser.Isbns())
        Next
    End Sub

    <Fact>
    Public Sub B3_ABadValueShowsTheDatabaseError()
        Dim browser As New Browser
        ' "abc" reaches the database as a price, and the resulting error appears in lblMessage
        ' with no rows listed.
        browser.Search("chkPrice", "on", "cboPrice", "=", "txtPrice", "abc")
        Assert.Contains("invalid input syntax", browser.Message)
        Assert.Empty(browser.Isbns())
    End Sub

    <Fact>
    Public Sub B4_CancelGoesBackToTheList()
        Dim browser As New Browser
        browser.Post("cmdSearch", "検索")
        browser.Post("cmdCancel", "Cancel")
        Assert.EndsWith("/WebSamp0507.aspx", browser.Url.AbsolutePath)
        ' Seeing cmdSearch again shows that Cancel returned to the list page.
        Assert.Contains("id=""cmdSearch""", browser.Page)
    End Sub

    <Fact>
    Public Sub B5_PageLinkShowsTheNextPage()
        UI.Sql("DELETE FROM Titles")
        For i = 1 To 12
            ' The {0:00} format gives P-01 through P-12. With a page size of 10, the second page
            ' holds exactly two rows.
            UI.Sql(String.Format("INSERT INTO Titles (ISBN, Title) VALUES ('P-{0:00}', 'Title {0}')", i))
        Next
        Dim browser As New Browser
        browser.Search()
        Assert.Equal(10, browser.Isbns().Length)
        ' The ">" pager link's __doPostBack target is read from the HTML-escaped quotes, and
        ' posting it as __EVENTTARGET acts like a click on that link.
        Dim target = Regex.Match(browser.Page, "__doPostBack\(&#39;([^&]*)&#39;,&#39;&#39;\)"">&gt;").Groups(1).Value
        browser.Post("__EVENTTARGET", target, "__EVENTARGUMENT", "")
        Assert.Equal({"P-11", "P-12"}, browser.Isbns())
    End Sub

End Class
