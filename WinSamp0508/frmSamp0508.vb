Option Explicit On 


Imports System
Imports Oracle.DataAccess.Client
Imports Oracle.DataAccess.Types


''' <summary>
''' Drives a three-step import. Choosing a CSV file enables the table-name step, confirming a table
''' name enables the insert button, and the insert first opens a connection through frmSamp0401 and
''' then loads the file into the table row by row.
''' </summary>
Public Class frmSamp0508

    '参照設定に”Oracle.DataAccess.dll”を追加する 

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します

    End Sub

    '** 変数定義

    Dim m_strFileName As String
    ''' <summary>
    ''' Set only by cmdTableName_Click from the trimmed text box value, then concatenated directly
    ''' into the DELETE and INSERT statements.
    ''' </summary>
    Dim m_strTableName As String


    'フォーム起動処理
    <System.STAThread()> _
    Public Shared Sub Main()
        Application.Run(New frmSamp0508)
    End Sub


    'CSVファイル名入力処理
    Private Sub cmdInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInput.Click

        Dim frm As New System.Windows.Forms.OpenFileDialog

        Try
            'マウスポインタを砂時計にする
            Me.Cursor = Cursors.WaitCursor

            'OpenFileDialog コントロールのプロパティの設定
            'デフォルトの拡張子を設定
            frm.DefaultExt = "*.csv"
            'ダイアログ ボックスのタイトルを設定
            frm.Title = "定義ファイルの指定"
            '追加するファイル名をファイル入力ボックスにデフォルト表示する
            frm.FileName = "*.csv"
            'フィルターを設定（CSVファイル、テキストファイル、指定なし）
            frm.Filter = "CSVファイル(*.CSV)|*.csv|テキストファイル(*.txt)|*.txt|指定なし|*.*"
            'ダイアログ ボックスで表示するフィルターのインデックスを設定
            frm.FilterIndex = 0
            'ダイアログ ボックスでファイルの存在チェック
            frm.CheckFileExists = True
            '存在しないパスをファイル パスで指定したときに、
            'ダイアログ ボックスに警告を表示するかどうか
            frm.CheckPathExists = True
            '複数のファイルの選択を許可するかどうか
            frm.Multiselect = False
            'ダイアログ ボックスを閉じる前に、カレント ディレクトリを元に戻すかどうか
            frm.RestoreDirectory = True
            '読み取り専用ファイルを選択するかどうか
            frm.ReadOnlyChecked = True
            'ダイアログ ボックスの初期表示ディレクトリを設定
            frm.InitialDirectory = System.Windows.Forms.Application.StartupPath

            'ダイアログを表示する
            If frm.ShowDialog() = DialogResult.OK Then

                'ファイル入力ボックスの値を保存して、ファイル名部分のみをフォームに表示する。
                m_strFileName = frm.FileName
                ' InStrRev gives the 1-based position of the last backslash, so passing it as the
                ' 0-based Substring start skips that backslash, e.g. "C:\data\a.csv" gives 8 and
                ' shows "a.csv"; a name with no backslash gives 0 and is shown whole.
                lblInput.Text = m_strFileName.Substring(InStrRev(m_strFileName, "\"))

                ' The table-name controls stay disabled until a file has been accepted, which
                ' keeps m_strFileName set before any insert.
                cmdTableName.Enabled = True
                lblArrow1.Enabled = True
                txtTableName.Enabled = True
                lblTableName.Enabled = True

            End If


            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            'マウスポインタを元に戻す
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    'テーブル名入力処理
    Private Sub cmdTableName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTableName.Click

        Try
            'マウスポインタを砂時計にする
            Me.Cursor = Cursors.WaitCursor
            ' Whitespace-only input counts as empty, so m_strTableName is never blank when the
            ' insert button is enabled.
            If txtTableName.Text.Trim = "" Then
                'テキストボックスにデータが入っていないとき
                MessageBox.Show("テーブル名を指定してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtTableName.Focus()
                Exit Sub
            End If
            'テキストボックスの値を保存する
            m_strTableName = Trim(txtTableName.Text)


            ' Enabled only after a table name is confirmed; txtTableName_TextChanged disables it
            ' again whenever the text changes.
            cmdInsert.Enabled = True
            lblArrow2.Enabled = True

            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            'マウスポインタを元に戻す
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    'データ挿入処理
    Private Sub cmdInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsert.Click

        Try
            'マウスポインタを砂時計にする
            Me.Cursor = Cursors.WaitCursor

            '接続関数を呼び出し
            If blnOpen() = True Then
                ' The label shows the file name first and is then overwritten by each data line
                ' during the insert; the Boolean result of blnInsertData is not examined here.
                lblInsert.Text = lblInput.Text
                'データを一行づつテーブルに挿入する
                blnInsertData(m_strFileName)

            Else
                lblInsert.Text = "接続失敗"
            End If

            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            'マウスポインタを元に戻す
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    'データベースとのコネクション確立関数
    Private Function blnOpen() As Boolean

        ' frmSamp0401 is a dialog that opens the connection; this form only takes its p_oraConn
        ' when the dialog returns OK.
        Dim frmDB As frmSamp0401.frmSamp0401 = Nothing
        Dim blnRtn As Boolean = False

        Try
            'データアクセス用共通コントロール（frmSamp0401)を起動する。
            frmDB = New frmSamp0401.frmSamp0401
            If frmDB.ShowDialog() = DialogResult.OK Then
                '戻り値でデータベースへの接続状況を受け取る。
                'データアクセス用共通コントロール（frmSamp0401)で接続されたコネクションを保存する。前のコネクションは解放する。
                If Not p_oraConn Is Nothing Then p_oraConn.Dispose()
                ' The connection reference is copied before the dialog is disposed in Finally.
                p_oraConn = frmDB.p_oraConn
                blnRtn = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            'データアクセス用共通コントロール（frmSamp0401)のリソースを解放する。
            If Not frmDB Is Nothing Then
                frmDB.Dispose()
            End If

            ' Assigned in Finally, so a cancelled dialog or an exception returns False.
            blnOpen = blnRtn
        End Try

    End Function


    'データを一行づつテーブルに挿入する関数
    Private Function blnInsertData(ByVal vstrFilename As String) As Boolean

        Dim blnRtn As Boolean = False

        ' One command object is reused for the optional DELETE and for every INSERT.
        Dim cmd As New OracleCommand

        Dim strLine As String
        Dim strVal As String = Nothing
        Dim intFileH As Integer
        Dim i As Integer
        ' Counts the values emitted for the current row; a quoted field that spans several split
        ' pieces counts once.
        Dim ix As Integer   'ファイル１行のカンマ区切り数
        Dim strInsertHead As String
        Dim strSql As String

        Try
            blnRtn = False

            'データを全削除する
            If MessageBox.Show("既存データを削除します。", Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.OK Then
                ' Runs only when the user picks OK; the default button is Cancel, so pressing
                ' Enter keeps existing rows and the new rows are appended.
                strSql = "DELETE FROM " & m_strTableName
                cmd.Connection = p_oraConn
                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
            End If


            'データファイルＯＰＥＮ
            intFileH = FreeFile()
            ' The file is opened with a read-write lock, so other processes cannot use it until
            ' FileClose in Finally.
            FileOpen(intFileH, vstrFilename, OpenMode.Input, OpenAccess.Read, OpenShare.LockReadWrite)

            '１行目の項目名をＩＮＳＥＲＴ文に使用する
            strLine = LineInput(intFileH)
            'ＣＳＶの分割
            Dim strFields() As String = Split(strLine, ",")
            'サイズの取得
            Dim Max_cnt As Integer = UBound(strFields) + 1

            ' Rebuilds the header with each name trimmed, e.g. "id, name ,age" becomes
            ' "id,name,age", and Max_cnt holds the column count.
            strLine = ""
            For i = LBound(strFields) To UBound(strFields) - 1
                strLine = strLine & strFields(i).Trim & ","
            Next
            ' After the For loop i equals UBound, so this appends the last name; with a single
            ' column the loop body never runs and i is 0.
            strLine = strLine & strFields(i).Trim

            '取得した項目名をテーブル名と併せてＩＮＳＥＲＴ文を生成する
            strInsertHead = "INSERT INTO " & m_strTableName & " (" & strLine & ") " & _
                            "VALUES "

            'データを１レコード読み込む
            Do Until EOF(intFileH)
                'データを１レコード読み込む
                strLine = LineInput(intFileH)
                ' Refresh repaints the label during the loop because no message processing happens
                ' until the import ends.
                lblInsert.Text = strLine
                lblInsert.Refresh()

                '値を退避
                ix = 0
                'csvをsplit
                strFields = Split(strLine, ",")
                '参照キー初期化
                i = LBound(strFields)
                'データを挿入する
                strVal = ""
                'セットされる分ループ
                Do While i <= UBound(strFields)
                    'データが入っている場合
                    If strFields(i).Trim.Length > 0 Then
                        ' Single quotes are doubled so each value fits inside a SQL string
                        ' literal.
                        strFields(i) = strFields(i).Trim.Replace("'", "''")

                        '値がダブルコーテーションで始まっているか
                        If Mid(strFields(i), 1, 1) <> """" Then
                            'なければそのまま値を取得
                            strVal = strVal & "'" & strFields(i) & "',"
                        ElseIf strFields(i).Length > 1 And strFields(i).EndsWith("""") Then
                            '同じ値の中で閉じていれば、ダブルコーテーションの内側を取得
                            strVal = strVal & "'" & Mid(strFields(i), 2, strFields(i).Length - 2) & "',"
                        Else
                            'ダブルコーテーションが入っていればキーに関係なく値をカンマで繋げる
                            strVal = strVal & "'" & Mid(strFields(i), 2)
                            'データの終わりまでキーを進める
                            Do While i <= UBound(strFields) - 1
                                ' A field that opens with a quote but has no closing quote
                                ' swallows the following pieces, rejoined with commas, until one
                                ' ends in a quote. For example, "Tokyo, Japan" splits into "Tokyo
                                ' and Japan" and yields 'Tokyo,Japan'. Trimming drops the space
                                ' after the comma, and without a closing quote it runs to the
                                ' line's end.
                                i = i + 1
                                strFields(i) = strFields(i).Trim.Replace("'", "''")
                                'ダブルコーテーションで終わっているか判断
                                If Not strFields(i).EndsWith("""") Then
                                    strVal = strVal & "," & strFields(i)
                                Else
                                    strVal = strVal & "," & Mid(strFields(i), 1, strFields(i).Length - 1)
                                    Exit Do
                                End If
                            Loop
                            'カンマを追加
                            strVal = strVal & "',"

                        End If
                    Else
                        '空白だった場合の処理
                        strVal = strVal & "NULL,"
                    End If
                    ' i then points past any pieces consumed by a quoted field, so the next value
                    ' starts at the right piece.
                    i = i + 1
                    ix = ix + 1
                Loop
                '値を削除
                strVal = Mid(strVal, 1, strVal.Length - 1)

                'カウンタを１加算
                ix = ix + 1
                '列数の差異を補完
                For i = ix To Max_cnt
                    ' Pads short rows with NULLs up to the header's column count. With 3 columns
                    ' and the row "1,2", ix becomes 2 and then 3, so the loop runs once and gives
                    ' '1','2',NULL. A full row makes ix 4 and the loop is skipped. Longer rows are
                    ' not cut.
                    strVal = strVal & ",NULL"
                Next

                'インサートを実行
                cmd.Connection = p_oraConn
                ' Produces a statement like INSERT INTO T (a,b,c) VALUES  ('1','2',NULL), and
                ' every value is sent as a string literal or NULL.
                cmd.CommandText = strInsertHead & " (" & strVal & ")"
                cmd.ExecuteNonQuery()
            Loop

            blnRtn = True
            Exit Function
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Shows the value list of the row being built when the failure occurred.
            MessageBox.Show(strVal)
        Finally
            'ＣＳＶファイルＣＬＯＳＥ
            FileClose(intFileH)
            ' The label reads 設定完了 whether or not the import succeeded.
            lblInsert.Text = "設定完了"
            blnInsertData = blnRtn
        End Try
    End Function


    '定義ファイルを変えた時の処理
    Private Sub txtTableName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTableName.TextChanged
        ' Any edit to the table name requires confirming it again before inserting.
        lblArrow2.Enabled = False
        cmdInsert.Enabled = False
    End Sub
End Class
