Imports System.Threading
Imports Oracle.DataAccess.Client

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the real forms on a thread of their own, answering each window that comes up from a timer.
Friend Module UI

    Public Const Password As String = "<password>"

    ' Runs start on an STA thread; each time another window comes to the top, the next answer gets it
    ' (but not a window whose answer is still running: its dialogs came and went).
    Public Sub Run(start As Action, ParamArray answers() As Action(Of Form))
        Dim failure As Exception = Nothing
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim thread As New Thread(
            Sub()
                Dim lastTop As Form = Nothing, lastCount As Integer = 0, running As New HashSet(Of Form)
                Dim tmr As New System.Windows.Forms.Timer With {.Interval = 200}
                AddHandler tmr.Tick,
                    Sub()
                        Dim forms = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                        If forms.Count = 0 Then Return
                        Dim top = forms.Last()
                        If failure IsNot Nothing Then top.Close() : Return
                        If running.Contains(top) OrElse (top Is lastTop AndAlso forms.Count = lastCount) Then Return
                        lastTop = top : lastCount = forms.Count
                        ' Posted, not run here: the timer does not tick again until this handler returns.
                        top.BeginInvoke(New MethodInvoker(
                            Sub()
                                running.Add(top)
                                Try
                                    If pending.Count = 0 Then Throw New Exception("unexpected window: " & top.Text & " " & MessageText(top))
                                    pending.Dequeue()(top)
                                Catch ex As Exception
                                    If failure Is Nothing Then failure = ex
                                End Try
                                running.Remove(top)
                            End Sub))
                    End Sub
                tmr.Start()
                Try
                    start()
                Catch ex As Exception
                    If failure Is Nothing Then failure = ex
                End Try
                tmr.Dispose()
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        If Not thread.Join(60000) Then Throw New TimeoutException("the forms did not close")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Assert.Empty(pending)
    End Sub

    Public Function Find(f As Form, name As String) As Control
        Return f.Controls.Find(name, True).Single()
    End Function

    Public Sub Click(f As Form, name As String)
        CType(Find(f, name), Button).PerformClick()
    End Sub

    ' The text of a message box.
    Public Function MessageText(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, "", CStr(field.GetValue(f)))
    End Function

    ' Answers a message box whose text starts with text, with one of its buttons.
    Public Function Answer(text As String, result As DialogResult) As Action(Of Form)
        Return Sub(f)
                   Assert.StartsWith(text, MessageText(f))
                   f.DialogResult = result
               End Sub
    End Function

    ' Fills in the logon dialog (frmSamp0401) and presses OK.
    Public Function Logon(pass As String) As Action(Of Form)
        Return Sub(f)
                   Find(f, "txtHost").Text = "dotnet.magazine"
                   Find(f, "txtUser").Text = "scott"
                   Find(f, "txtPass").Text = pass
                   Click(f, "cmdOK")
               End Sub
    End Function

    ' Runs SQL on the stand-in database; with a query, gives its rows as text, fields split by "|".
    Public Function Sql(text As String) As List(Of String)
        Using conn As New OracleConnection With {.ConnectionString = "Data Source=dotnet.magazine;User ID=scott;Password=" & Password}
            conn.Open()
            Dim cmd As New OracleCommand With {.Connection = conn, .CommandText = text}
            Dim rows As New List(Of String)
            Dim reader = cmd.ExecuteReader()
            While reader.Read()
                rows.Add(String.Join("|", Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader(i).ToString())))
            End While
            reader.Close()
            Return rows
        End Using
    End Function

End Module
