Imports System.Reflection
Imports NPOI.SS.UserModel

Public Class ExcelTests

    ''' <summary>
    ''' Writes a workbook of the given kind and returns its temporary path. The data sheet comes
    ''' first and an unused sheet second; the data is a title row and two rows in columns 1 to 4.
    ''' </summary>
    Private Shared Function WriteBook(ByVal Book As IWorkbook, ByVal Ext As String) As String
        Dim Sheet As ISheet = Book.CreateSheet("名簿")
        ' The second sheet makes the import show its notice that only the first sheet is used.
        Book.CreateSheet("メモ").CreateRow(0).CreateCell(0).SetCellValue("使わないシート")
        Dim Rows As String()() = {New String() {"氏名", "郵便番号", "住所", "メール"},
                                  New String() {"山田太郎", "100-0001", "東京都千代田区", "taro@example.com"},
                                  New String() {"佐藤花子", "530-0001", "大阪府大阪市", ""}}
        For r As Integer = 0 To Rows.Length - 1
            Dim XRow As IRow = Sheet.CreateRow(r)
            For c As Integer = 0 To 3
                XRow.CreateCell(c).SetCellValue(Rows(r)(c))
            Next
        Next
        ' A numeric cell in the fifth column of the last row checks that numbers are read; the
        ' style maps it to grid column 8, where it shows as "12".
        Sheet.GetRow(2).CreateCell(4).SetCellValue(12)
        Dim FileN As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & Ext)
        Using Fs As New FileStream(FileN, FileMode.Create)
            Book.Write(Fs)
        End Using
        Return FileN
    End Function

    <Fact>
    Public Sub XlsAndXlsxImportFillTheGridThroughTheStyle()
        ' The same checks run for the binary .xls format and for the XML .xlsx format.
        For Each Book As IWorkbook In New IWorkbook() {New NPOI.HSSF.UserModel.HSSFWorkbook, New NPOI.XSSF.UserModel.XSSFWorkbook}
            Dim FileN As String = WriteBook(Book, If(TypeOf Book Is NPOI.HSSF.UserModel.HSSFWorkbook, ".xls", ".xlsx"))
            Ui.Run(Sub()
                       ' Item5=1 takes the name from column 1, Item1=2 and Item2=3 the postcode
                       ' and address, Item9=4 the mail, and Item8=5 the numeric column. TitleFlg
                       ' skips the title row.
                       CsvTests.WriteStyle(Ui.NewBase(), "", "2", "3", "", "", "1", "", "", "5", "4")
                       Dim Main As MainForm = Ui.ShowMain()
                       CsvTests.AnswerCsvForm(1, FileN, True)
                       ' Yes answers the sheet notice that Seen(1) checks, after CsvForm at
                       ' Seen(0).
                       Ui.Answer(DialogResult.Yes)
                       Main.btnInput.PerformClick()

                       Assert.StartsWith("複数のシートが存在しますが、一つ目の「名簿」を選択します。", Ui.Seen(1))
                       Assert.Equal(3, Main.dgvMeisai.RowCount)
                       Assert.Equal("1|100-0001|東京都千代田区|||山田太郎||||taro@example.com", CsvTests.GridRow(Main, 0))
                       Assert.Equal("2|530-0001|大阪府大阪市|||佐藤花子|||12|", CsvTests.GridRow(Main, 1))
                   End Sub)
        Next
    End Sub

    <Fact>
    Public Sub AddressBookHoldsTheGridRowsAsTextUnderTheDateHeader()
        Ui.Run(Sub()
                   Dim Base As String = Ui.NewBase()
                   File.WriteAllText(Path.Combine(Base, WelratorConst.AtenaRecent),
                                     """0010001"",""北海道札幌市"",""北1条"","""",""一郎"","""","""",""001"",""a@example.com""" & vbCrLf &
                                     """0020002"",""青森県"","""","""",""二郎"",""様"","""","""",""""" & vbCrLf, Encoding.GetEncoding(932))
                   Dim Main As MainForm = Ui.ShowMain(DialogResult.Yes)
                   Dim FileN As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".xls")
                   ' MakeAddressBook is not public, so reflection calls it with the target file
                   ' name as its only argument.
                   GetType(MainForm).GetMethod("MakeAddressBook", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, New Object() {FileN})

                   Using Fs As New FileStream(FileN, FileMode.Open, FileAccess.Read)
                       Dim Sheet As ISheet = WorkbookFactory.Create(Fs).GetSheet(WelratorConst.ExcelSheet.L_SHEET01)
                       ' Row 0 is the header, with the mail label in column 9; data starts at row
                       ' 1, with No as a number in column 0.
                       Assert.Equal("メールアドレス", Sheet.GetRow(0).GetCell(9).StringCellValue)
                       Assert.Equal(1.0, Sheet.GetRow(1).GetCell(0).NumericCellValue)
                       ' The nine fields come back as strings, so "0010001" and "001" keep their
                       ' leading zeros.
                       Assert.Equal(New String() {"0010001", "北海道札幌市", "北1条", "", "一郎", "", "", "001", "a@example.com"},
                                    Enumerable.Range(1, 9).Select(Function(c) Sheet.GetRow(1).GetCell(c).StringCellValue).ToArray)
                       Assert.Equal(2.0, Sheet.GetRow(2).GetCell(0).NumericCellValue)
                       Assert.Equal("0020002", Sheet.GetRow(2).GetCell(1).StringCellValue)
                       Assert.Equal("様", Sheet.GetRow(2).GetCell(6).StringCellValue)
                       ' Row 3 holds no data, yet its blank cell has the same top border as a data
                       ' cell, so the sheet's formatting also covers rows past the written ones.
                       Assert.Equal(CellType.Blank, Sheet.GetRow(3).GetCell(1).CellType)
                       Assert.Equal(Sheet.GetRow(1).GetCell(1).CellStyle.BorderTop, Sheet.GetRow(3).GetCell(1).CellStyle.BorderTop)
                       ' The right page header holds today's date as yyyy/MM/dd followed by the 作成
                       ' suffix.
                       Assert.Equal(Date.Today.ToString("yyyy/MM/dd") & "　作成", Sheet.Header.Right)
                   End Using
               End Sub)
    End Sub

End Class
