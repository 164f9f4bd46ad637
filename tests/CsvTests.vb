''' <summary>
''' Drives MainForm's CSV import and export from start to finish. Each test makes a fresh base
''' folder and may write a style file or a recent list. It then opens the main window, queues the
''' answers for CsvForm and the message boxes, and clicks btnInput or btnOutput. Finally it checks
''' the grid, the written file or the dialogs recorded in Ui.Seen. Ui.Seen records every dialog
''' shown, CsvForm included, so its indexes count the forms as well as the messages. Style index 0
''' is the standard item order, with ten fields that start with the number. Index 1 picks the style
''' that WriteStyle wrote.
''' </summary>
Public Class CsvTests

    ''' <summary>
    ''' Writes a style file with one style, "001", whose Item0 to Item9 are the given positions.
    ''' </summary>
    Friend Shared Sub WriteStyle(ByVal Base As String, ByVal ParamArray Items() As String)
        ' The root holds one Style_Sheet whose No and Name identify the style, and the ten Item
        ' elements follow, so Items must hold at least ten values.
        Dim Xml As New StringBuilder("<Style_Book><Style_Sheet><No>001</No><Name>取込様式</Name>")
        For i As Integer = 0 To 9
            ' Each ItemN gives the 1-based CSV column that feeds grid column N, and an empty value
            ' means none; for example "3" in Item1 takes 郵便番号 from the third CSV field.
            Xml.Append("<Item" & i & ">" & Items(i) & "</Item" & i & ">")
        Next
        File.WriteAllText(Path.Combine(Base, WelratorConst.AtenaStyleXml), Xml.Append("</Style_Sheet></Style_Book>").ToString)
    End Sub

    ''' <summary>
    ''' Queues the CsvForm answer: style, file name and whether the first line is a title line, then
    ''' OK; callers queue it before clicking btnInput or btnOutput.
    ''' </summary>
    Friend Shared Sub AnswerCsvForm(ByVal StyleIndex As Integer, ByVal FileName As String, ByVal TitleFlg As Boolean)
        Ui.Answer(Sub(Dialog)
                      Dim Csv As CsvForm = DirectCast(Dialog, CsvForm)
                      Csv.cmbStyleSelect.SelectedIndex = StyleIndex
                      Csv.txtFileName.Text = FileName
                      Csv.cbxTitle.Checked = TitleFlg
                      Csv.btnOK.PerformClick()
                  End Sub)
    End Sub

    Friend Shared Function WriteCsv(ByVal ParamArray Lines() As String) As String
        Dim FileN As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".csv")
        ' Lines are joined with CRLF, plus a final CRLF, and written in code page 932, the same
        ' encoding the tests use to read files back.
        File.WriteAllText(FileN, String.Join(vbCrLf, Lines) & vbCrLf, Encoding.GetEncoding(932))
        Return FileN
    End Function

    Friend Shared Function GridRow(ByVal Main As MainForm, ByVal Row As Integer) As String
        ' Joins the first ten cells of a grid row with "|", No first and the mail column last, so
        ' one string compares a whole row.
        Return String.Join("|", Enumerable.Range(0, 10).Select(Function(c) Main.dgvMeisai.Item(c, Row).Value.ToString))
    End Function

    ''' <summary>
    ''' With Item5=1, Item9=2, Item1=3, Item2=4 and Item3=5, the first line's fifth field lands in
    ''' grid column 3, the quoted field keeps its comma, and TitleFlg skips the title line.
    ''' </summary>
    <Fact>
    Public Sub ImportFillsTheGridThroughTheStyle()
        Ui.Run(Sub()
                   WriteStyle(Ui.NewBase(), "", "3", "4", "5", "", "1", "", "", "", "2")
                   Dim Csv As String = WriteCsv("氏名,メール,郵便番号,住所,番地",
                                                """山田 太郎"",""taro@example.com"",""100-0001"",""東京都千代田区"",""千代田1-1, 2F""",
                                                "佐藤花子,,530-0001,大阪府大阪市,梅田2-2")
                   Dim Main As MainForm = Ui.ShowMain()
                   AnswerCsvForm(1, Csv, True)
                   Main.btnInput.PerformClick()

                   ' Two data lines plus the grid's empty new row make three rows; the second
                   ' line's empty mail field stays empty.
                   Assert.Equal(3, Main.dgvMeisai.RowCount)
                   Assert.Equal("1|100-0001|東京都千代田区|千代田1-1, 2F||山田 太郎||||taro@example.com", GridRow(Main, 0))
                   Assert.Equal("2|530-0001|大阪府大阪市|梅田2-2||佐藤花子||||", GridRow(Main, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheCsvThroughTheStyleWithAHeader()
        Ui.Run(Sub()
                   Dim Base As String = Ui.NewBase()
                   WriteStyle(Base, "", "3", "4", "5", "", "1", "", "", "", "2")
                   ' The recent list holds nine quoted fields without a No column; ShowMain
                   ' answers the startup prompt with Yes, so this becomes grid row 1.
                   File.WriteAllText(Path.Combine(Base, WelratorConst.AtenaRecent), """100-0001"",""東京都"",""千代田1-1"","""",""山田太郎"","""","""","""",""taro@example.com""" & vbCrLf, Encoding.GetEncoding(932))
                   Dim Main As MainForm = Ui.ShowMain(DialogResult.Yes)
                   Dim Csv As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".csv")
                   AnswerCsvForm(1, Csv, True)
                   ' OK answers the completion message that Seen.Last checks.
                   Ui.Answer(DialogResult.OK)
                   Main.btnOutput.PerformClick()

                   Assert.Equal("宛名データの出力が完了しました。", Ui.Seen.Last)
                   ' Columns are written in style-position order: position 1 is Item5, 2 is Item9,
                   ' and 3 to 5 are Items 1 to 3. The header line takes each column's label, and
                   ' every field is quoted.
                   Assert.Equal("""宛名１"",""メールアドレス"",""郵便番号"",""住所１"",""住所２""" & vbCrLf &
                                """山田太郎"",""taro@example.com"",""100-0001"",""東京都"",""千代田1-1""" & vbCrLf,
                                File.ReadAllText(Csv, Encoding.GetEncoding(932)))
               End Sub)
    End Sub

    <Fact>
    Public Sub StandardOrderExportReadsBackIntoTheSameColumns()
        Ui.Run(Sub()
                   ' The third field holds a doubled quote, so the round trip checks that an
                   ' embedded quote survives export and import.
                   File.WriteAllText(Path.Combine(Ui.NewBase(), WelratorConst.AtenaRecent), """100-0001"",""東京都"",""千代田""""1-1"""""","""",""山田太郎"","""","""","""",""taro@example.com""" & vbCrLf, Encoding.GetEncoding(932))
                   Dim Main As MainForm = Ui.ShowMain(DialogResult.Yes)
                   Dim Csv As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".csv")
                   AnswerCsvForm(0, Csv, True)
                   Ui.Answer(DialogResult.OK)
                   Main.btnOutput.PerformClick()

                   AnswerCsvForm(0, Csv, True)
                   ' No declines adding to the current rows, so the grid is cleared before the
                   ' import and ends with one row plus the new row.
                   Ui.Answer(DialogResult.No)
                   Main.btnInput.PerformClick()
                   Assert.Equal(2, Main.dgvMeisai.RowCount)
                   Assert.Equal("1|100-0001|東京都|千代田""1-1""||山田太郎||||taro@example.com", GridRow(Main, 0))
                   ' The five dialogs are the startup prompt, CsvForm, the completion message,
                   ' CsvForm again and the append question.
                   Assert.Equal(5, Ui.Seen.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub CsvFormRefusesAnEmptyFileNameAndGoesBackWithoutImporting()
        Ui.Run(Sub()
                   Ui.NewBase()
                   Dim Main As MainForm = Ui.ShowMain()
                   Ui.Answer(Sub(Dialog)
                                 Dim Csv As CsvForm = DirectCast(Dialog, CsvForm)
                                 ' Without a style file the combo box lists only the two built-in
                                 ' entries.
                                 Assert.Equal(New String() {"※標準の項目順", "番号なし（郵便番号から）"}, Csv.cmbStyleSelect.Items.Cast(Of String).ToArray)
                                 Csv.btnOK.PerformClick()
                                 ' OK with no file name keeps the form open, shows the error and
                                 ' colours the box; Back then closes it with RetCd 9.
                                 Assert.True(Csv.Visible)
                                 Assert.Equal("ファイル名を入力してください。", Csv.lblErr.Text)
                                 Assert.Equal(Color.Magenta, Csv.txtFileName.BackColor)
                                 Csv.btnBack.PerformClick()
                                 Assert.Equal(9, Csv.RetCd)
                             End Sub)
                   Main.btnInput.PerformClick()

                   ' Only CsvForm was shown and the grid kept just its new row, so Back imports
                   ' nothing.
                   Assert.Single(Ui.Seen)
                   Assert.Equal(1, Main.dgvMeisai.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub ShortLinesAreAskedAboutOnceAndNoKeepsTheRowsReadSoFar()
        Ui.Run(Sub()
                   Ui.NewBase()
                   ' The second and third lines have three fields instead of ten.
                   Dim Csv As String = WriteCsv("1,100-0001,東京都,,,一郎,,,,a@example.com",
                                                "2,100-0002,東京都",
                                                "3,100-0003,東京都",
                                                "4,100-0004,東京都,,,四郎,,,,d@example.com")
                   Dim Main As MainForm = Ui.ShowMain()
                   AnswerCsvForm(0, Csv, False)
                   ' One Yes answers the short-line question for the whole file. Both short lines
                   ' are kept with empty fields, giving four rows plus the new row.
                   Ui.Answer(DialogResult.Yes)
                   Main.btnInput.PerformClick()
                   Assert.Equal(5, Main.dgvMeisai.RowCount)
                   Assert.Equal("3|100-0003|東京都|||||||", GridRow(Main, 2))

                   ' Importing again asks to append (No clears the grid), then the short line.
                   AnswerCsvForm(0, Csv, False)
                   ' The first No declines appending, which clears the grid; the second declines
                   ' the short line, which stops the import and keeps only the first line.
                   Ui.Answer(DialogResult.No, DialogResult.No)
                   Main.btnInput.PerformClick()

                   Assert.Equal(2, Main.dgvMeisai.RowCount)
                   Assert.Equal("1|100-0001|東京都|||一郎||||a@example.com", GridRow(Main, 0))
                   ' Seen holds CsvForm, the short-line question, CsvForm, the append question and
                   ' the short-line question again.
                   Assert.Equal(5, Ui.Seen.Count)
                   Assert.StartsWith("入力ファイル確認", Ui.Seen(1))
                   Assert.StartsWith("現在の宛名データに追加しますか？", Ui.Seen(3))
                   Assert.StartsWith("入力ファイル確認", Ui.Seen(4))
               End Sub)
    End Sub

    <Fact>
    Public Sub AppendKeepsTheRowsAndAFieldOverSixtyBytesIsReportedWithItsRow()
        Ui.Run(Sub()
                   Ui.NewBase()
                   Dim Csv As String = WriteCsv("1,100-0001,東京都,,,一郎,,,,",
                                                "2,100-0002," & New String("あ"c, 31) & ",,,二郎,,,,")
                   Dim Main As MainForm = Ui.ShowMain()
                   AnswerCsvForm(0, Csv, False)
                   ' The grid starts empty, so no append question comes; OK answers the length
                   ' message.
                   Ui.Answer(DialogResult.OK)
                   Main.btnInput.PerformClick()
                   Assert.Equal("取り込んだデータに既定の項目長を超える項目がありました。（2行目）", Ui.Seen.Last)

                   AnswerCsvForm(0, Csv, False)
                   ' Yes appends to the two rows already there, then OK answers the length message
                   ' again.
                   Ui.Answer(DialogResult.Yes, DialogResult.OK)
                   Main.btnInput.PerformClick()

                   Assert.Equal(5, Main.dgvMeisai.RowCount)
                   ' Appended rows are numbered on from the existing ones, so the file's first
                   ' line becomes No 3.
                   Assert.Equal("3|100-0001|東京都|||一郎||||", GridRow(Main, 2))
                   ' The over-long value is kept whole in the grid, not cut to the limit.
                   Assert.Equal(New String("あ"c, 31), Main.dgvMeisai.Item(2, 3).Value)
               End Sub)
    End Sub

End Class
