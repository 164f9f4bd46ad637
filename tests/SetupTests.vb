''' <summary>
''' Drives the style editor through RunSetup, which points the program at a fresh base folder,
''' copies the system ini into it, and queues a handler that runs a test's steps inside the modal
''' SetupForm, then clicks btnCansel and btnBack to close it. EditStyle picks a combo entry by its
''' text and clicks btnEdit, and StyleRows rereads the saved XML on each call, so asserts see what
''' registration wrote to disk. Column letters are saved as numbers: "b" becomes 2 and "AA" becomes
''' 26 + 1 = 27. Refused input sets an lblErr message and leaves the file with its single original
''' row.
''' </summary>
Public Class SetupTests

    Private Shared Function StyleRows() As DataRow()
        Dim Styles As New DataSet
        Styles.ReadXml(Path.Combine(WelratorFunc.GetBasePath(), WelratorConst.AtenaStyleXml))
        Return Styles.Tables("Style_Sheet").Rows.Cast(Of DataRow).ToArray
    End Function

    ''' <summary>
    ''' Opens the style editor as the setup button does for a licensed user, and runs the steps in
    ''' it.
    ''' </summary>
    Private Shared Sub RunSetup(ByVal Steps As Action(Of SetupForm))
        Ui.NewBase()
        WelratorFunc.SystemIniCopy()
        Ui.Answer(Sub(Dialog)
                      Dim Editor As SetupForm = DirectCast(Dialog, SetupForm)
                      Steps(Editor)
                      Editor.btnCansel.PerformClick()
                      Editor.btnBack.PerformClick()
                  End Sub)
        Dim Setup As New SetupForm
        Setup.ShowDialog()
    End Sub

    Private Shared Sub EditStyle(ByVal Setup As SetupForm, ByVal Name As String)
        Setup.cmbStyleSelect.SelectedIndex = Setup.cmbStyleSelect.Items.IndexOf(Name)
        Setup.btnEdit.PerformClick()
    End Sub

    <Fact>
    Public Sub StylesAreAddedWithLettersEditedAndDeleted()
        Ui.Run(Sub()
                   RunSetup(Sub(Setup)
                                EditStyle(Setup, "※新規に追加する")
                                Setup.txtStyleName.Text = "A名簿"
                                Setup.txtItem1.Text = "b"
                                Setup.txtItem2.Text = "AA"
                                Setup.txtItem5.Text = "1"
                                Ui.Answer(DialogResult.OK)
                                Setup.btnRegist.PerformClick()
                                Assert.Equal(New String() {"※新規に追加する", "A名簿", "番号なし（郵便番号から）"}, Setup.cmbStyleSelect.Items.Cast(Of String).ToArray)
                                Dim Added As DataRow = StyleRows()(0)
                                Assert.Equal(New String() {"001", "A名簿", "", "2", "27", "", "", "1"}, Enumerable.Range(0, 8).Select(Function(c) Added(c).ToString).ToArray)

                                EditStyle(Setup, "A名簿")
                                Assert.Equal("27", Setup.txtItem2.Text)
                                Setup.txtStyleName.Text = "Z名簿"
                                Ui.Answer(DialogResult.OK)
                                Setup.btnRegist.PerformClick()
                                Assert.Equal(New String() {"Z名簿|001", "番号なし（郵便番号から）|002"}, StyleRows.Select(Function(Row) Row("Name").ToString & "|" & Row("No").ToString).ToArray)

                                EditStyle(Setup, "番号なし（郵便番号から）")
                                Ui.Answer(DialogResult.OK, DialogResult.OK)
                                Setup.btnDelete.PerformClick()
                                Assert.Equal("Z名簿|001|2", String.Join("|", StyleRows.Select(Function(Row) Row("Name").ToString & "|" & Row("No").ToString & "|" & Row("Item1").ToString)))
                                Assert.Equal(2, Setup.cmbStyleSelect.Items.Count)
                            End Sub)
                   Assert.Equal("ファイル様式「番号なし（郵便番号から）」を削除しました。", Ui.Seen.Last)
               End Sub)
    End Sub

    <Fact>
    Public Sub DuplicateNamesMissingAndWrongColumnsAreRefused()
        Ui.Run(Sub()
                   RunSetup(Sub(Setup)
                                EditStyle(Setup, "※新規に追加する")
                                ' Enter on a button moves on to the next button.
                                Setup.ActiveControl = Setup.btnCansel
                                Ui.PressKey(Setup, Keys.Enter)
                                Assert.IsAssignableFrom(Of ButtonBase)(Setup.ActiveControl)
                                Assert.NotSame(Setup.btnCansel, Setup.ActiveControl)
                                Setup.txtStyleName.Text = "番号なし（郵便番号から）"
                                Setup.txtItem1.Text = "1"
                                Setup.btnRegist.PerformClick()
                                Assert.Equal("既に同一のファイル様式名が存在します。", Setup.lblErr.Text)

                                Setup.txtStyleName.Text = "別の名簿"
                                Setup.txtItem1.Text = "000"
                                Setup.btnRegist.PerformClick()
                                Assert.Equal("カラム（列）の位置を入力してください。", Setup.lblErr.Text)

                                Setup.txtItem1.Text = "A1"
                                Setup.btnRegist.PerformClick()
                                Assert.Equal("カラム（列）位置がEXCELの列記号ではありません。", Setup.lblErr.Text)

                                Setup.txtItem1.Text = "C"
                                Setup.txtItem3.Text = "3"
                                Setup.btnRegist.PerformClick()
                                Assert.Equal("カラム（列）位置が重複しています。", Setup.lblErr.Text)
                                Assert.Equal(Color.Magenta, Setup.txtItem3.BackColor)
                                Assert.Single(StyleRows)
                            End Sub)
               End Sub)
    End Sub

End Class
