''' <summary>
''' Checks start-up and quit of the main window against the recent-list file, which WriteRecent
''' writes into a fresh base folder as CRLF-ended lines in code page 932. Answering Yes to the
''' start-up question loads each line as a numbered grid row, while No leaves only the grid's empty
''' row, so two lines give RowCount 3 and No gives 1. Quitting writes the grid back with every field
''' quoted and inner quotes doubled, and the next start reads that text back unchanged. A file the
''' start cannot parse, such as one with a stray quote, brings up an error message and stays exactly
''' as written.
''' </summary>
Public Class StartTests

    Private Shared Sub WriteRecent(ByVal Base As String, ByVal ParamArray Lines() As String)
        File.WriteAllText(Path.Combine(Base, WelratorConst.AtenaRecent), String.Join(vbCrLf, Lines) & vbCrLf, Encoding.GetEncoding(932))
    End Sub

    <Fact>
    Public Sub StartLoadsTheRecentListAfterYes()
        Ui.Run(Sub()
                   Dim Base As String = Ui.NewBase()
                   WriteRecent(Base, """100-0001"",""東京都千代田区"",""千代田1-1"","""",""山田太郎"","""","""","""",""taro@example.com""",
                                     """530-0001"",""大阪府大阪市"",""梅田2-2"",""3F"",""佐藤花子"","""","""",""備考"",""""")
                   Dim Main As MainForm = Ui.ShowMain(DialogResult.Yes)

                   Assert.Equal(3, Main.dgvMeisai.RowCount)
                   Assert.Equal("1", Main.dgvMeisai.Item(0, 0).Value.ToString)
                   Assert.Equal("100-0001", Main.dgvMeisai.Item(1, 0).Value)
                   Assert.Equal("taro@example.com", Main.dgvMeisai.Item(9, 0).Value)
                   Assert.Equal("2", Main.dgvMeisai.Item(0, 1).Value.ToString)
                   Assert.Equal("佐藤花子", Main.dgvMeisai.Item(5, 1).Value)
                   Assert.Single(Ui.Seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub StartShowsAnEmptyGridAfterNo()
        Ui.Run(Sub()
                   WriteRecent(Ui.NewBase(), """100-0001"",""東京都"","""","""",""山田太郎"","""","""","""",""""")
                   Dim Main As MainForm = Ui.ShowMain(DialogResult.No)
                   Assert.Equal(1, Main.dgvMeisai.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub QuitThanksTheUserAndSavesTheListForTheNextStart()
        Ui.Run(Sub()
                   Dim Base As String = Ui.NewBase()
                   WriteRecent(Base, """100-0001"",""東京都"","""","""",""山田太郎"","""","""","""",""""")
                   Dim Main As MainForm = Ui.ShowMain(DialogResult.Yes)
                   Main.dgvMeisai.Item(2, 0).Value = "東京都千代田区"
                   Main.dgvMeisai.Item(8, 0).Value = "「至急」は""至急"""
                   Ui.Answer(DialogResult.OK)
                   Main.btnQuit.PerformClick()

                   Assert.StartsWith("簡単ラベル印刷『宛名くんPlus』を終了します。", Ui.Seen.Last)
                   Assert.False(Main.Visible)
                   Assert.Equal("""100-0001"",""東京都千代田区"","""","""",""山田太郎"","""","""",""「至急」は""""至急"""""",""""" & vbCrLf,
                                File.ReadAllText(Path.Combine(Base, WelratorConst.AtenaRecent), Encoding.GetEncoding(932)))

                   Main = Ui.ShowMain(DialogResult.Yes)
                   Assert.Equal("「至急」は""至急""", Main.dgvMeisai.Item(8, 0).Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub AStartThatFailsLeavesTheRecentFileAsItWas()
        Ui.Run(Sub()
                   Dim Base As String = Ui.NewBase()
                   Dim Broken As String = """100-0001"",""東京都""千代田区"""
                   WriteRecent(Base, Broken)
                   Ui.ShowMain(DialogResult.Yes, DialogResult.OK)

                   Assert.StartsWith("自動保存ファイル処理びてエラーが検出されました。", Ui.Seen.Last)
                   Assert.Equal(Broken & vbCrLf, File.ReadAllText(Path.Combine(Base, WelratorConst.AtenaRecent), Encoding.GetEncoding(932)))
               End Sub)
    End Sub

End Class
