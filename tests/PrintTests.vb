Imports System.Diagnostics

Public Class PrintTests

    ''' <summary>
    ''' Folder searched for PDFs: PrintThreeRows compares its listing before and after a print and
    ''' takes the one new file as that print's output.
    ''' </summary>
    Private Shared ReadOnly PdfFolder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    ''' <summary>
    ''' Shows the main window with three rows and answers the print window: the preview first when
    ''' asked, then print and OK in the printer dialog. Returns the PDF that the stand-in printer wrote.
    ''' </summary>
    Private Shared Function PrintThreeRows(ByVal Preview As Boolean, ByVal SelectRow As Integer, ByVal ParamArray StartAnswers() As DialogResult) As String
        ' Taken before the UI run so the poll below counts only the PDF this print adds; files
        ' left by earlier tests are ignored.
        Dim Before As String() = Directory.GetFiles(PdfFolder, "*.pdf")
        Ui.Run(Sub()
                   ' Three quoted nine-field CSV rows in code page 932; the Yes answer to the
                   ' start-up question below loads them as grid rows 0 to 2.
                   File.WriteAllText(Path.Combine(Ui.NewBase(), WelratorConst.AtenaRecent),
                                     """100-0001"",""東京都千代田区"",""千代田1-1"","""",""山田太郎"","""","""","""",""""" & vbCrLf &
                                     """530-0001"",""大阪府大阪市"",""梅田2-2"",""3F"",""佐藤花子"",""様"","""","""",""""" & vbCrLf &
                                     """060-0001"",""北海道札幌市"","""","""",""鈴木一郎"","""","""","""",""""" & vbCrLf, Encoding.GetEncoding(932))
                   Dim Main As MainForm = Ui.ShowMain(DialogResult.Yes)
                   ' A negative SelectRow leaves the selection as the program sets it.
                   If SelectRow >= 0 Then
                       Main.dgvMeisai.Rows(SelectRow).Selected = True
                   End If
                   ' Queued before the print window's handler because dialogs are answered in the
                   ' order they open; the selected-rows test answers a question that comes ahead
                   ' of the print window.
                   Ui.Answer(StartAnswers)
                   ' Clicking preview opens its own modal dialog, which takes the next queued
                   ' answer (Cancel below) before btnPrint runs and the printer dialog takes OK.
                   Ui.Answer(Sub(Dialog)
                                 If Preview Then DirectCast(Dialog, PrintPop).btnPreview.PerformClick()
                                 DirectCast(Dialog, PrintPop).btnPrint.PerformClick()
                             End Sub)
                   If Preview Then Ui.Answer(DialogResult.Cancel)
                   Ui.Answer(DialogResult.OK)
                   ' The click runs every queued dialog in turn and returns once the print has
                   ' been sent.
                   Main.btnPrint.PerformClick()
               End Sub)

        ' Polls every 500 ms for at most 60 seconds, about 120 tries.
        Dim Watch As Stopwatch = Stopwatch.StartNew
        Do While Watch.Elapsed.TotalSeconds < 60
            Dim Added As String() = Directory.GetFiles(PdfFolder, "*.pdf").Except(Before).ToArray
            ' A PDF still being written may be empty or not parse yet, so it counts only when
            ' exactly one file is new, it has bytes, and pdfinfo reports its pages.
            If Added.Length = 1 AndAlso New FileInfo(Added(0)).Length > 0 AndAlso RunTool("pdfinfo", Added(0)).Contains("Pages:") Then
                Return Added(0)
            End If
            Threading.Thread.Sleep(500)
        Loop
        Throw New TimeoutException("the stand-in printer wrote no PDF")
    End Function

    Private Shared Function RunTool(ByVal Tool As String, ByVal Arguments As String) As String
        ' Only standard output is returned; it is read to the end before WaitForExit, so the tool
        ' can finish writing before the wait begins.
        Dim Info As New ProcessStartInfo(Tool, Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using Proc As Process = Process.Start(Info)
            Dim Output As String = Proc.StandardOutput.ReadToEnd
            Proc.WaitForExit()
            Return Output
        End Using
    End Function

    ''' <summary>
    ''' The left edge and top of a word in the PDF, in points.
    ''' </summary>
    Private Shared Function WordAt(ByVal Pdf As String, ByVal Word As String) As PointF
        ' With -bbox, pdftotext writes one word element per line with its box as attributes, and
        ' the first word whose whole text equals Word is used.
        For Each Line As String In RunTool("pdftotext", "-bbox """ & Pdf & """ -").Split(ControlChars.Lf)
            If Line.Contains(">" & Word & "</word>") Then
                ' Takes the text between Name=" and the next quote, parsed in the invariant
                ' culture so the decimal point reads the same on any locale, e.g. xMin="28.35"
                ' gives 28.35.
                Dim Attr As Func(Of String, Single) = Function(Name) Single.Parse(Line.Split(New String() {Name & "="""}, StringSplitOptions.None)(1).Split(""""c)(0), Globalization.CultureInfo.InvariantCulture)
                Return New PointF(Attr("xMin"), Attr("yMin"))
            End If
        Next
        ' Failing as an xUnit exception makes a missing word a plain test failure.
        Throw New Xunit.Sdk.XunitException(Word & " is not printed")
    End Function

    <Fact>
    Public Sub PrintAfterPreviewPutsOneCrossedOutLabelPerRowOnAnA4Page()
        Dim Pdf As String = PrintThreeRows(True, -1)

        Assert.Matches("Pages: +1\s[\s\S]*Page size: +595 x 841 pts \(A4\)", RunTool("pdfinfo", """" & Pdf & """"))
        ' 2 columns by 6 rows: a label is 297.6 by 140.3 points.
        Dim First As PointF = WordAt(Pdf, "〒100-0001")
        Assert.InRange(First.X, 0, 40)
        Assert.InRange(First.Y, 0, 40)
        ' Labels fill across before down: row 2 sits one label width (about 297.6) to the right of
        ' row 1 on the same line, and row 3 sits one label height (about 140.3) below row 1.
        Assert.InRange(WordAt(Pdf, "〒530-0001").X - First.X, 295, 300)
        Assert.Equal(First.Y, WordAt(Pdf, "〒530-0001").Y, 1)
        Assert.InRange(WordAt(Pdf, "〒060-0001").Y - First.Y, 138, 142)
        Assert.Equal(First.X, WordAt(Pdf, "〒060-0001").X, 1)
        ' Each field only has to be printed somewhere; WordAt throws when one is missing.
        For Each Word As String In {"東京都千代田区", "千代田1-1", "山田太郎", "大阪府大阪市", "梅田2-2", "3F", "佐藤花子", "様", "北海道札幌市", "鈴木一郎"}
            WordAt(Pdf, Word)
        Next
        ' The bbox y coordinate grows downward, so a smaller y means the third address field is
        ' printed above the name.
        Assert.True(WordAt(Pdf, "3F").Y < WordAt(Pdf, "佐藤花子").Y)

        ' The free edition crosses each label out: both diagonals meet at the label's centre.
        RunTool("pdftoppm", "-r 72 -png -singlefile """ & Pdf & """ """ & Pdf & """")
        ' At 72 dpi one pixel is one point, so the label centres are 297.6 / 2 ≈ 149, 140.3 / 2 ≈
        ' 70, 297.6 × 1.5 ≈ 446 and 140.3 × 1.5 ≈ 210.
        Using Page As New Bitmap(Pdf & ".png")
            For Each Centre As Point In {New Point(149, 70), New Point(446, 70), New Point(149, 210)}
                ' A 3 by 3 patch around each centre needs just one reddish pixel, which tolerates
                ' anti-aliasing and rounding of the crossing point.
                Assert.Contains(Enumerable.Range(-1, 3).SelectMany(Function(dx) Enumerable.Range(-1, 3).Select(Function(dy) Page.GetPixel(Centre.X + dx, Centre.Y + dy))),
                                Function(Pixel) Pixel.R > 200 AndAlso Pixel.G < 150)
            Next
            ' The centre of the fourth label (140.3 × 2.5 ≈ 350) stays white because only three
            ' rows exist.
            Assert.Equal(Color.White.ToArgb, Page.GetPixel(149, 350).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub SelectedRowsOnlyPrintsJustTheSelectedRow()
        Dim Pdf As String = PrintThreeRows(False, 1, DialogResult.Yes)

        ' Seen(0) is the start-up question, so the question answered Yes before the print window
        ' is Seen(1).
        Assert.StartsWith("選択した行のみを印刷しますか？", Ui.Seen(1))
        Dim Text As String = RunTool("pdftotext", """" & Pdf & """ -")
        Assert.Contains("〒530-0001", Text)
        Assert.DoesNotContain("〒100-0001", Text)
        Assert.DoesNotContain("〒060-0001", Text)
    End Sub

    <Fact>
    Public Sub PrintStopsAfterTheUsageLimitAndOnAnOverLongFieldWhenAsked()
        Ui.Run(Sub()
                   ' A second field of 61 characters is too long for its column, so the print
                   ' raises the over-long field message once the usage limit allows printing.
                   File.WriteAllText(Path.Combine(Ui.NewBase(), WelratorConst.AtenaRecent),
                                     """100-0001"",""" & New String("あ"c, 61) & """,""""" & vbCrLf, Encoding.GetEncoding(932))
                   Dim Main As MainForm = Ui.ShowMain(DialogResult.Yes)
                   Dim UsedLimit As Reflection.FieldInfo = GetType(MainForm).GetField("Pv_UsedLimit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   ' The private field holds a yyyyMMdd date; setting it to yesterday makes the
                   ' click stop at the expiry message, which OK closes.
                   UsedLimit.SetValue(Main, Date.Today.AddDays(-1).ToString("yyyyMMdd"))
                   Ui.Answer(DialogResult.OK)
                   Main.btnPrint.PerformClick()
                   Assert.Contains("お試し版の有効期限切れとなりました。", Ui.Seen.Last)

                   ' With today's date the print passes the limit check and reaches the over-long
                   ' field question.
                   UsedLimit.SetValue(Main, Date.Today.ToString("yyyyMMdd"))
                   Ui.Answer(DialogResult.No)
                   Main.btnPrint.PerformClick()

                   ' Three messages (start-up, expiry, over-long field) show that answering No
                   ' stops the print before the print window opens.
                   Assert.Equal(3, Ui.Seen.Count)
                   Assert.StartsWith("入力データに既定の項目長を超える項目がありました。（1行目　住所１）", Ui.Seen.Last)
               End Sub)
    End Sub

End Class
