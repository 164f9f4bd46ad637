''' <summary>
''' Exercises MainForm's detail grid: confirming a clear, and the row context menu's copy, paste,
''' insert and delete with renumbering. It also covers adding a row by typing into the empty last
''' row, and the cell keys. Each test writes a recent list through ShowMainWithRows and answers Yes
''' to the startup prompt. The grid therefore starts with those rows plus its empty new row. Column
''' and SelectRows work by index. Some tests close the window to check that the recent list is
''' rewritten from the grid.
''' </summary>
Public Class GridTests

    ''' <summary>
    ''' Japanese addresses and names, which the grid's copy and paste must keep.
    ''' </summary>
    Private Shared Function ShowMainWithRows(ByVal Count As Integer) As MainForm
        ' Line i holds nine quoted fields without a No column: postcode i00-000i, address 東京都i, a
        ' name and a mail address numbered i; for i=2 the address is 東京都2.
        Dim Lines As IEnumerable(Of String) = Enumerable.Range(1, Count).Select(Function(i) String.Format("""{0}00-000{0}"",""東京都{0}"","""","""",""山田{0}"","""","""","""",""m{0}@example.com""", i))
        File.WriteAllText(Path.Combine(Ui.NewBase(), WelratorConst.AtenaRecent), String.Join(vbCrLf, Lines) & vbCrLf, Encoding.GetEncoding(932))
        Return Ui.ShowMain(DialogResult.Yes)
    End Function

    Private Shared Function Column(ByVal Main As MainForm, ByVal Index As Integer) As String
        ' RowCount - 1 leaves out the new row at the bottom, and Convert.ToString turns empty
        ' cells into empty strings.
        Return String.Join(",", Enumerable.Range(0, Main.dgvMeisai.RowCount - 1).Select(Function(r) Convert.ToString(Main.dgvMeisai.Item(Index, r).Value)))
    End Function

    Private Shared Sub SelectRows(ByVal Main As MainForm, ByVal ParamArray Rows() As Integer)
        ' Clearing first makes only the listed rows selected.
        Main.dgvMeisai.ClearSelection()
        For Each r As Integer In Rows
            Main.dgvMeisai.Rows(r).Selected = True
        Next
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheGridAfterYesOnly()
        Ui.Run(Sub()
                   Dim Main As MainForm = ShowMainWithRows(2)
                   ' No to the clear question keeps the two rows and the new row; Yes leaves only
                   ' the new row. Seen holds the startup prompt and both questions.
                   Ui.Answer(DialogResult.No)
                   Main.btnClear.PerformClick()
                   Assert.Equal(3, Main.dgvMeisai.RowCount)

                   Ui.Answer(DialogResult.Yes)
                   Main.btnClear.PerformClick()
                   Assert.Equal(1, Main.dgvMeisai.RowCount)
                   Assert.Equal(3, Ui.Seen.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub RowMenuPastesInsertsAndDeletesRowsAndRenumbers()
        Ui.Run(Sub()
                   Dim Main As MainForm = ShowMainWithRows(3)
                   SelectRows(Main, 0, 1)
                   ' ToolStripMenuItem1 copies rows 0 and 1. With the current cell on row 2,
                   ' ToolStripMenuItem2 pastes them over row 2 and into the new row, so a fourth
                   ' row appears and No runs 1 to 4.
                   Main.ToolStripMenuItem1.PerformClick()
                   Main.dgvMeisai.CurrentCell = Main.dgvMeisai.Item(1, 2)
                   Main.ToolStripMenuItem2.PerformClick()
                   Assert.Equal("1,2,3,4", Column(Main, 0))
                   Assert.Equal("東京都1,東京都2,東京都1,東京都2", Column(Main, 2))
                   Assert.Equal("m1@example.com,m2@example.com,m1@example.com,m2@example.com", Column(Main, 9))

                   SelectRows(Main, 1, 2)
                   ' ToolStripMenuItem3 inserts as many empty rows as are selected, above the
                   ' first selected row, and the numbers follow.
                   Main.ToolStripMenuItem3.PerformClick()
                   Assert.Equal("1,2,3,4,5,6", Column(Main, 0))
                   Assert.Equal("東京都1,,,東京都2,東京都1,東京都2", Column(Main, 2))

                   SelectRows(Main, 0, 3)
                   Ui.Answer(DialogResult.OK)
                   ' ToolStripMenuItem4 deletes the selected rows, even when they are not next to
                   ' each other, after the OK answer to its dialog.
                   Main.ToolStripMenuItem4.PerformClick()
                   Assert.Equal("1,2,3,4", Column(Main, 0))
                   Assert.Equal(",,東京都1,東京都2", Column(Main, 2))

                   ' What the grid shows is what is saved for the next start.
                   Main.Close()
                   ' Closing writes one line per grid row, four here, without the new row.
                   Assert.Equal(4, File.ReadAllLines(Path.Combine(WelratorFunc.GetBasePath(), WelratorConst.AtenaRecent)).Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub TypingIntoTheLastEmptyRowAddsANumberedRowAndPassingThroughAddsNone()
        Ui.Run(Sub()
                   Dim Main As MainForm = ShowMainWithRows(1)
                   Dim Grid As DataGridView = Main.dgvMeisai
                   Grid.CurrentCell = Grid.Item(2, 1)
                   ' Entering the new row and leaving it without an edit adds no row.
                   Grid.CurrentCell = Grid.Item(3, 0)
                   Assert.Equal(2, Grid.RowCount)

                   ' What typing does: the edit begins in the empty last row, then Tab and Enter commit.
                   Grid.CurrentCell = Grid.Item(2, 1)
                   Grid.BeginEdit(True)
                   Grid.EditingControl.Text = "大阪府大阪市"
                   Grid.CurrentCell = Grid.Item(3, 1)
                   Grid.BeginEdit(True)
                   Grid.EditingControl.Text = "梅田2-2"
                   ' Editing two cells of the new row and ending the edit turns it into data. The
                   ' grid gains a fresh new row, and DataTable0 numbers its rows 1 and 2.
                   Grid.EndEdit()

                   Assert.Equal(3, Grid.RowCount)
                   Assert.Equal({"1", "2"}, Main.DataTable0.Rows.Cast(Of DataRow).Select(Function(Row) Convert.ToString(Row(0))).ToArray)
                   Assert.Equal({"大阪府大阪市", "梅田2-2"}, Main.DataTable0.Rows(1).ItemArray.Skip(2).Take(2).Select(AddressOf Convert.ToString).ToArray)
                   Main.Close()
                   Assert.Equal(2, File.ReadAllLines(Path.Combine(WelratorFunc.GetBasePath(), WelratorConst.AtenaRecent)).Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub CellKeysCopyPasteAndBlankCells()
        Ui.Run(Sub()
                   Dim Main As MainForm = ShowMainWithRows(2)
                   Main.dgvMeisai.ClearSelection()
                   Main.dgvMeisai.CurrentCell = Main.dgvMeisai.Item(2, 0)
                   ' Ctrl+C copies the current cell's value and Ctrl+V puts it into the current
                   ' cell, here row 0's address into row 1's second address column.
                   Ui.PressKey(Main.dgvMeisai, Keys.Control Or Keys.C)
                   Main.dgvMeisai.CurrentCell = Main.dgvMeisai.Item(3, 1)
                   Ui.PressKey(Main.dgvMeisai, Keys.Control Or Keys.V)
                   Assert.Equal("東京都1", Main.dgvMeisai.Item(3, 1).Value)

                   Main.dgvMeisai.CurrentCell = Main.dgvMeisai.Item(5, 0)
                   ' Ctrl+D and Delete each empty the current cell, and neither adds nor removes a
                   ' row.
                   Ui.PressKey(Main.dgvMeisai, Keys.Control Or Keys.D)
                   Main.dgvMeisai.CurrentCell = Main.dgvMeisai.Item(9, 1)
                   Ui.PressKey(Main.dgvMeisai, Keys.Delete)
                   Assert.Equal(",山田2", Column(Main, 5))
                   Assert.Equal("m1@example.com,", Column(Main, 9))
                   Assert.Equal(3, Main.dgvMeisai.RowCount)
               End Sub)
    End Sub

End Class
