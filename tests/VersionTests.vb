''' <summary>
''' Exercises how the application handles licences, both through its forms and by calling the code
''' checker directly. Each UI test runs inside Ui.Run and starts from Ui.NewBase. Each one sets up
''' its dialog response with Ui.Answer before the click that brings the dialog up. The tests check
''' three outcomes: refused codes keep the version screen open with an error, no customer file is
''' written, and a missing, broken or refused customer file leaves the main form on the free edition
''' with Setup blocked.
''' </summary>
Public Class VersionTests

    Private Shared Function CustomerFile() As String
        Return Path.Combine(WelratorFunc.GetBasePath(), WelratorConst.CustomerXml)
    End Function

    <Fact>
    Public Sub VersionScreenShowsTheVersionAndRefusesCodesItDoesNotAccept()
        Ui.Run(Sub()
                   Ui.NewBase()
                   Dim Main As MainForm = Ui.ShowMain()
                   Ui.Answer(Sub(Dialog)
                                 Dim Ver As VerForm = DirectCast(Dialog, VerForm)
                                 Assert.Equal(WelratorConst.Version, Ver.lblVersion.Text)
                                 Assert.Equal("無料版（一部制限付き）", Ver.lblCustomer.Text)
                                 ' Both a made-up code and an empty code are entered with a
                                 ' company name filled in, so the refusal depends on the code
                                 ' alone; the form must stay visible after each attempt.
                                 For Each Code As String In {"1234-5678-90123", ""}
                                     Ver.txtCode.Text = Code
                                     Ver.txtName.Text = "株式会社テスト"
                                     Ver.btnRegist.PerformClick()
                                     Assert.Equal("ライセンスコードが正しくありません。", Ver.lblErr.Text)
                                     Assert.True(Ver.Visible)
                                 Next
                                 Ver.btnBack.PerformClick()
                             End Sub)
                   Main.btnVersion.PerformClick()

                   ' Once Back is clicked, there must be no customer file, and the title and label
                   ' must still show the free edition, so refused codes changed nothing.
                   Assert.False(File.Exists(CustomerFile))
                   Assert.Equal("『宛名くんPlus』(" & WelratorConst.Version & ")", Main.Text)
                   Assert.Equal("無料版（一部制限付き）", Main.lblName.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CustomerFilesThatAreMissingBrokenOrRefusedLeaveTheFreeEdition()
        Ui.Run(Sub()
                   ' Three cases: no file at all, truncated XML, and well-formed XML whose code is
                   ' one that CodeCheck returns 0 for in the last test.
                   For Each Content As String In {Nothing, "<Style_Book><Style_Sheet>", "<Style_Book><Style_Sheet><CustomerCode>1234-5678-90123</CustomerCode>" &
                                                  "<CustomerName>株式会社テスト</CustomerName><LicenceCount>1</LicenceCount><UsedLimit>29991231</UsedLimit></Style_Sheet></Style_Book>"}
                       Ui.NewBase()
                       If Content IsNot Nothing Then
                           File.WriteAllText(CustomerFile, Content)
                       End If
                       Dim Main As MainForm = Ui.ShowMain()
                       Assert.Equal("無料版（一部制限付き）", Main.lblName.Text)
                       ' Gives OK as the answer to the message that Setup raises; the last seen
                       ' message must contain the free-edition refusal.
                       Ui.Answer(DialogResult.OK)
                       Main.btnSetup.PerformClick()
                       Assert.Contains("無料版ではこの機能はご利用になれません。", Ui.Seen.Last)
                       Assert.True(Main.LinkLabel1.Visible)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub CodeCheckAcceptsNoEmptyMissingOrMadeUpCode()
        ' Inputs that are Nothing, empty, lettered or made-up digits all expect 0, the value these
        ' tests treat as a refused code.
        For Each Code As String In {Nothing, "", "zzzz-zzzz-zzzzz", "1234-5678-90123", "0000-0000-0000i"}
            Assert.Equal(0, WelratorLicense.CodeCheck(Code))
        Next
    End Sub

End Class
