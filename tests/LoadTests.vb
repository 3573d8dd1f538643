Imports System.IO
Imports WinSamp0508

' WinSamp0508 (データ投入プログラム), run from its own start: jobs W1-W4.
Public Class LoadTests

    ''' <summary>
    ''' Csv writes each argument as one line of a new temporary file and returns that file's path,
    ''' so a test can hand the path to the file dialog through ChooseFile.
    ''' </summary>
    Private Shared Function Csv(ParamArray lines() As String) As String
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    ' Answers the file dialog with path.
    Private Shared Function ChooseFile(path As String) As Action(Of Form)
        ' The file dialog is told apart from other windows by its one editable ComboBox, the
        ' file-name box. If no control, or more than one, matches either Single, the exception
        ' becomes the failure that UI.Run reports.
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox).Single(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = path
                   f.Controls.OfType(Of Button).Single(Function(b) b.Text = "Open").PerformClick()
               End Sub
    End Function

    ' On the main window: chooses the file, names the table, presses テータ生成, then checks lblInsert.
    Private Shared Function Load(table As String, lblInsert As String) As Action(Of Form)
        ' The clicks follow the order in which the main window enables its steps. cmdInsert brings
        ' up the logon dialog and message boxes, which take the test's next answers while this one
        ' is still running. Closing main ends frmSamp0508.Main, which lets Run's thread finish.
        Return Sub(main)
                   UI.Click(main, "cmdInput")
                   UI.Find(main, "txtTableName").Text = table
                   UI.Click(main, "cmdTableName")
                   UI.Click(main, "cmdInsert")
                   Assert.Equal(lblInsert, UI.Find(main, "lblInsert").Text)
                   main.Close()
               End Sub
    End Function

    ''' <summary>
    ''' The single 'OLD' row shows whether a load emptied the table (OK on the delete prompt) or
    ''' kept it (Cancel).
    ''' </summary>
    Private Shared Sub OneOldTitle()
        UI.Sql("DELETE FROM Titles")
        UI.Sql("INSERT INTO Titles (ISBN, Title) VALUES ('OLD', 'old')")
    End Sub

    <Fact>
    Public Sub W1_StartOpensWithOnlyTheFileStepEnabled()
        ' Main is the only window here, so Run gets a single answer. The names of the enabled
        ' buttons must be exactly {"cmdInput"}.
        UI.Run(AddressOf frmSamp0508.Main,
               Sub(main)
                   Assert.Equal({"cmdInput"}, main.Controls.OfType(Of Button).Where(Function(b) b.Enabled).Select(Function(b) b.Name))
                   Assert.False(UI.Find(main, "txtTableName").Enabled)
                   main.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub W2_ChosenFileEnablesTheTableNameStep()
        ' A header-only file is enough here, because choosing it is all this test does.
        Dim file = Csv("ISBN,Title")
        UI.Run(AddressOf frmSamp0508.Main,
               Sub(main)
                   UI.Click(main, "cmdInput")
                   Assert.Equal(file, UI.Find(main, "lblInput").Text)
                   Assert.True(UI.Find(main, "cmdTableName").Enabled)
                   Assert.True(UI.Find(main, "txtTableName").Enabled)
                   main.Close()
               End Sub,
               ChooseFile(file))
    End Sub

    ''' <summary>
    ''' Answers run in window order: the main window's lambda, then the file dialog, then the prompt
    ''' that the first cmdTableName raises while the table name is still empty.
    ''' </summary>
    <Fact>
    Public Sub W3_TableNameEnablesDataGenerationUntilItIsEdited()
        Dim file = Csv("ISBN,Title")
        UI.Run(AddressOf frmSamp0508.Main,
               Sub(main)
                   Dim cmdInsert = UI.Find(main, "cmdInsert"), txtTableName = UI.Find(main, "txtTableName")
                   UI.Click(main, "cmdInput")
                   UI.Click(main, "cmdTableName")
                   Assert.False(cmdInsert.Enabled)
                   txtTableName.Text = "Titles"
                   UI.Click(main, "cmdTableName")
                   Assert.True(cmdInsert.Enabled)
                   txtTableName.Text = "Titles2"
                   Assert.False(cmdInsert.Enabled)
                   main.Close()
               End Sub,
               ChooseFile(file), UI.Answer("テーブル名を指定してください。", DialogResult.OK))
    End Sub

    ''' <summary>
    ''' Pressing OK on the delete prompt must remove the OLD row, leaving only the CSV's single data
    ''' row. Price comes back as "1200" through ToString.
    ''' </summary>
    <Fact>
    Public Sub W4_LoadsTheCsvAfterEmptyingTheTable()
        OneOldTitle()
        Dim file = Csv("ISBN,Title,Price", "W-1,Book one,1200")
        UI.Run(AddressOf frmSamp0508.Main, Load("Titles", "設定完了"),
               ChooseFile(file), UI.Logon(UI.Password), UI.Answer("既存データを削除します。", DialogResult.OK))
        Assert.Equal({"W-1|Book one|1200"}, UI.Sql("SELECT ISBN, Title, Price FROM Titles"))
    End Sub

    <Fact>
    Public Sub W4_KeepsTheRowsOnCancelAndSplitsLinesByItsRules()
        OneOldTitle()
        ' The expected rows show how the lines are split. Spaces after commas are dropped, even
        ' inside quotes ("Hello, World" becomes Hello,World). Quotes are removed, and an
        ' apostrophe is kept. Empty or missing trailing fields become NULL, as Q-2 and Q-3 show.
        Dim file = Csv("ISBN, Title, Authors, Price",
                       "Q-1, ""Hello, World"", O'Brien, 1200",
                       "Q-2, Empty,, ",
                       "Q-3, Short",
                       """Q-4"", ""All quoted"", ""Ann""",
                       "Q-5, ""Gap,, here"", Bob")
        UI.Run(AddressOf frmSamp0508.Main, Load("Titles", "設定完了"),
               ChooseFile(file), UI.Logon(UI.Password), UI.Answer("既存データを削除します。", DialogResult.Cancel))
        ' COALESCE turns NULLs into "-" and CAST makes Price text. ORDER BY ISBN puts OLD first,
        ' since 'O' sorts before 'Q'.
        Assert.Equal({"OLD|old|-|-", "Q-1|Hello,World|O'Brien|1200", "Q-2|Empty|-|-", "Q-3|Short|-|-", "Q-4|All quoted|Ann|-", "Q-5|Gap,,here|Bob|-"},
                     UI.Sql("SELECT ISBN, Title, COALESCE(Authors, '-'), COALESCE(CAST(Price AS VARCHAR(10)), '-') FROM Titles ORDER BY ISBN"))
    End Sub

    <Fact>
    Public Sub W4_CancelledLogonSaysConnectionFailed()
        Dim file = Csv("ISBN,Title")
        ' Cancelling the logon must lead straight to "接続失敗". Any extra window would find the
        ' answer queue empty and fail the run.
        UI.Run(AddressOf frmSamp0508.Main, Load("Titles", "接続失敗"),
               ChooseFile(file), Sub(f) UI.Click(f, "cmdCancel"))
    End Sub

    <Fact>
    Public Sub W4_DatabaseErrorIsShown()
        Dim file = Csv("ISBN,Title", "E-1,Error")
        ' After Cancel keeps the rows, inserting into a missing table raises two message boxes:
        ' the server's error, where the unquoted name is folded to lower case, then one starting
        ' with the row's values. The label still ends at "設定完了".
        UI.Run(AddressOf frmSamp0508.Main, Load("NoSuchTable", "設定完了"),
               ChooseFile(file), UI.Logon(UI.Password), UI.Answer("既存データを削除します。", DialogResult.Cancel),
               UI.Answer("42P01: relation ""nosuchtable"" does not exist", DialogResult.OK), UI.Answer("'E-1','Error'", DialogResult.OK))
    End Sub

End Class
