''' <summary>
''' Runs the mail screens opened from btnMailsend against the SMTP server that the settings file
''' names at port 8025, and checks what lands in the Maildir new folder under HOME. Each test writes
''' the mail settings and a recent list, then opens the main window. It queues answers for SendMail,
''' its message boxes, and the MailPreview or MailSetting screens it opens. Sending tests list the
''' folder before Ui.Run, and Received decodes only files added since. Results are sorted by
''' recipient, so indexes are fixed. Ui.Seen starts with the startup prompt and SendMail, so message
''' indexes start at 2.
''' </summary>
Public Class MailTests

    ''' <summary>
    ''' Delivered messages are read from HOME/Maildir/new; Path.Combine throws when HOME is not set,
    ''' so the class needs it.
    ''' </summary>
    Private Shared ReadOnly Maildir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "Maildir", "new")

    ''' <summary>
    ''' The main window with the given lines as its list, and the mail settings of the stand-in
    ''' mail server.
    ''' </summary>
    Private Shared Function ShowMainWithMailRows(ByVal ParamArray Lines() As String) As MainForm
        Dim Base As String = Ui.NewBase()
        ' Server, port 8025 and sender address, with authentication off and Account and Password
        ' as empty elements.
        File.WriteAllText(Path.Combine(Base, WelratorConst.MailStyleXml),
                          "<Style_Book><Style_Sheet><MailServer>127.0.0.1</MailServer><PortNo>8025</PortNo><MailAddress>sender@example.com</MailAddress>" &
                          "<Attestation>False</Attestation><Account /><Password /></Style_Sheet></Style_Book>")
        ' The rows go into the recent list, which ShowMain loads through its Yes answer.
        File.WriteAllText(Path.Combine(Base, WelratorConst.AtenaRecent), String.Join(vbCrLf, Lines) & vbCrLf, Encoding.GetEncoding(932))
        Return Ui.ShowMain(DialogResult.Yes)
    End Function

    ''' <summary>
    ''' Three rows in the nine-field recent-list order; the middle row has no mail address, so sends
    ''' reach only the other two.
    ''' </summary>
    Private Shared ReadOnly ThreeRows As String() = {
        """100-0001"",""東京都千代田区"","""","""",""山田太郎"","""","""","""",""taro@example.com""",
        """530-0001"",""大阪府大阪市"","""","""",""佐藤花子"","""","""","""",""""",
        """060-0001"",""北海道札幌市"","""","""",""鈴木一郎"","""","""","""",""ichiro@example.com"""}

    ''' <summary>
    ''' Answers SendMail: writes the subject and body, runs the action, then goes back without
    ''' saving.
    ''' </summary>
    Private Shared Sub AnswerSendMail(ByVal Subject As String, ByVal Body As String, ByVal Action As Action(Of SendMail))
        Ui.Answer(Sub(Dialog)
                      Dim Mail As SendMail = DirectCast(Dialog, SendMail)
                      Mail.txtKenmei.Text = Subject
                      Mail.txtMessage.Text = Body
                      Action(Mail)
                      ' No is queued only after Action's clicks have used their answers, so it
                      ' goes to the question that Back raises.
                      Ui.Answer(DialogResult.No)
                      Ui.Idle()
                      Mail.btnBack.PerformClick()
                  End Sub)
    End Sub

    ''' <summary>
    ''' The messages that the stand-in mail server received since Before: To, the Subject header as
    ''' sent, the subject decoded and the body decoded.
    ''' </summary>
    Private Shared Function Received(ByVal Before As String()) As List(Of String())
        ' Code page 50220 is ISO-2022-JP, the charset the subject header names; its bytes are
        ' 7-bit, so a body can be rebuilt from ASCII characters.
        Dim Jis As Encoding = Encoding.GetEncoding(50220)
        Dim Messages As New List(Of String())
        For Each FileN As String In Directory.GetFiles(Maildir).Except(Before)
            ' Line endings become LF, so the header ends at the first empty line and the decoded
            ' body compares with LF.
            Dim Raw As String = File.ReadAllText(FileN, Encoding.ASCII).Replace(vbCrLf, vbLf)
            Dim Head As String = Raw.Substring(0, Raw.IndexOf(vbLf & vbLf))
            ' Returns the text after "Name: " on the first header line with that name; only that
            ' line is read.
            Dim Header As Func(Of String, String) = Function(Name) Head.Split(ControlChars.Lf).First(Function(Line) Line.StartsWith(Name & ": ")).Substring(Name.Length + 2)
            ' Head.Length + 2 skips the two line feeds between the header and the body.
            Dim Body As String = Raw.Substring(Head.Length + 2)
            If Head.Contains("Content-Transfer-Encoding: base64") Then
                Body = Jis.GetString(Convert.FromBase64String(Body))
            Else
                If Head.Contains("Content-Transfer-Encoding: quoted-printable") Then
                    ' Soft line breaks ("=" at a line end) are dropped first, then each =XX
                    ' becomes the character with that hex code.
                    Body = Text.RegularExpressions.Regex.Replace(Body.Replace("=" & vbLf, ""), "=([0-9A-F]{2})", Function(Hex) ChrW(Convert.ToInt32(Hex.Groups(1).Value, 16)))
                End If
                Body = Jis.GetString(Encoding.ASCII.GetBytes(Body))
            End If
            Dim Subject As String = Header("Subject")
            ' The subject is an encoded word such as =?iso-2022-jp?B?payload?=. Splitting on ?
            ' gives "=", the charset, "B", the payload and "=", so element 3 is the Base64
            ' payload. Trailing line feeds are trimmed from the body.
            Messages.Add(New String() {Header("To"), Subject, Jis.GetString(Convert.FromBase64String(Subject.Split("?"c)(3))), Body.TrimEnd(ControlChars.Lf)})
        Next
        ' Sorting by recipient keeps the order independent of the file names in the folder.
        Return Messages.OrderBy(Function(Message) Message(0)).ToList
    End Function

    <Fact>
    Public Sub SendDeliversOneMessagePerAddressedRowWithItsTokensReplaced()
        ' Files present before the test are left out of Received.
        Dim Before As String() = Directory.GetFiles(Maildir)
        Ui.Run(Sub()
                   Dim Main As MainForm = ShowMainWithMailRows(ThreeRows)
                   AnswerSendMail("【宛名１】様へのお知らせ", "【郵便番号】 【住所１】" & vbCrLf & "【宛名１】様", Sub(Mail)
                                                                                                       ' Yes answers the notice about the row without an
                                                                                                       ' address, and OK the sent message. 【宛名１】, 【郵便番号】
                                                                                                       ' and 【住所１】 take each row's values.
                                                                                                       Ui.Answer(DialogResult.Yes, DialogResult.OK)
                                                                                                       Mail.btnSend.PerformClick()
                                                                                                   End Sub)
                   Main.btnMailsend.PerformClick()
                   Assert.StartsWith("メールアドレスが設定されていない宛先がありますが、", Ui.Seen(2))
                   Assert.Equal("メールを送信しました。", Ui.Seen(3))
               End Sub)

        Dim Messages As List(Of String()) = Received(Before)
        ' Only the two rows with an address get a message, and the body's CRLF arrives as LF after
        ' Received normalises it.
        Assert.Equal(2, Messages.Count)
        Assert.Equal(New String() {"ichiro@example.com", "鈴木一郎様へのお知らせ", "060-0001 北海道札幌市" & vbLf & "鈴木一郎様"}, {Messages(0)(0), Messages(0)(2), Messages(0)(3)})
        Assert.Equal(New String() {"taro@example.com", "山田太郎様へのお知らせ", "100-0001 東京都千代田区" & vbLf & "山田太郎様"}, {Messages(1)(0), Messages(1)(2), Messages(1)(3)})
        ' The raw subject header is a Base64 encoded word in ISO-2022-JP.
        Assert.StartsWith("=?iso-2022-jp?B?", Messages(0)(1))
    End Sub

    <Fact>
    Public Sub TestSendGoesToTheSenderWithTheFieldNames()
        Dim Before As String() = Directory.GetFiles(Maildir)
        Ui.Run(Sub()
                   Dim Main As MainForm = ShowMainWithMailRows(ThreeRows)
                   AnswerSendMail("【宛名１】様", "【住所１】", Sub(Mail)
                                                            Ui.Answer(DialogResult.OK)
                                                            ' The test send needs only one OK answer, for its
                                                            ' result message.
                                                            Mail.btnTest.PerformClick()
                                                        End Sub)
                   Main.btnMailsend.PerformClick()
               End Sub)

        Dim Messages As List(Of String()) = Received(Before)
        Assert.Single(Messages)
        ' The test send goes once to the sender address in the settings, with each token replaced
        ' by its field name.
        Assert.Equal(New String() {"sender@example.com", "宛名１様", "住所１"}, {Messages(0)(0), Messages(0)(2), Messages(0)(3)})
    End Sub

    <Fact>
    Public Sub PreviewShowsEachRecipientWithItsTokensReplaced()
        Ui.Run(Sub()
                   Dim Main As MainForm = ShowMainWithMailRows(ThreeRows)
                   Dim Shown As New List(Of String)
                   AnswerSendMail("【宛名１】様", "〒【郵便番号】", Sub(Mail)
                                                              ' Yes answers the notice about the row without an
                                                              ' address, before MailPreview opens.
                                                              Ui.Answer(DialogResult.Yes)
                                                              Ui.Answer(Sub(Dialog)
                                                                            Dim Preview As MailPreview = DirectCast(Dialog, MailPreview)
                                                                            ' Look records the recipient, subject and body shown
                                                                            ' at that moment.
                                                                            Dim Look As Action = Sub() Shown.Add(Preview.lblMailAddress.Text & "|" & Preview.txtKenmei.Text & "|" & Preview.txtMessage.Text)
                                                                            Look()
                                                                            ' Button2 moves to the next row with an address,
                                                                            ' skipping the middle row.
                                                                            Preview.Button2.PerformClick()
                                                                            Look()
                                                                            Ui.Answer(DialogResult.OK)
                                                                            ' At the last row, Button2 shows the last-data
                                                                            ' message, answered OK, and stays on that row.
                                                                            Preview.Button2.PerformClick()
                                                                            ' Button1 moves back to the previous row with an
                                                                            ' address.
                                                                            Preview.Button1.PerformClick()
                                                                            Look()
                                                                            ' Button0 closes the preview.
                                                                            Preview.Button0.PerformClick()
                                                                        End Sub)
                                                              Mail.btnPreview.PerformClick()
                                                          End Sub)
                   Main.btnMailsend.PerformClick()

                   Assert.Equal(New String() {"taro@example.com|山田太郎様|〒100-0001", "ichiro@example.com|鈴木一郎様|〒060-0001", "taro@example.com|山田太郎様|〒100-0001"}, Shown)
                   ' Seen(4) is the last-data message, after the startup prompt, SendMail, the
                   ' address notice and MailPreview.
                   Assert.Equal("最終データです。", Ui.Seen(4))
               End Sub)
    End Sub

    <Fact>
    Public Sub SendRefusesAnEmptySubjectOrBody()
        Dim Before As String() = Directory.GetFiles(Maildir)
        Ui.Run(Sub()
                   Dim Main As MainForm = ShowMainWithMailRows(ThreeRows)
                   AnswerSendMail("", "本文", Sub(Mail)
                                                ' Each refusal is a message answered OK, after which
                                                ' the same SendMail screen takes the next click.
                                                Ui.Answer(DialogResult.OK, DialogResult.OK)
                                                Mail.btnSend.PerformClick()
                                                Mail.txtKenmei.Text = "件名"
                                                Mail.txtMessage.Text = ""
                                                Mail.btnSend.PerformClick()
                                            End Sub)
                   Main.btnMailsend.PerformClick()

                   Assert.Equal(New String() {"件名を入力してください。", "メール本文を入力してください。"}, {Ui.Seen(2), Ui.Seen(3)})
               End Sub)
        ' Neither refusal sends anything.
        Assert.Empty(Received(Before))
    End Sub

    <Fact>
    Public Sub SendGoesOnPastAnAddressItCannotMailAndNamesIt()
        Dim Before As String() = Directory.GetFiles(Maildir)
        Ui.Run(Sub()
                   ' The middle row's address has no at-sign, so that send fails.
                   Dim Main As MainForm = ShowMainWithMailRows(ThreeRows(0), """530-0001"",""大阪府大阪市"","""","""",""佐藤花子"","""","""","""",""hanako.example.com""", ThreeRows(2))
                   AnswerSendMail("お知らせ", "本文", Sub(Mail)
                                                   Ui.Answer(DialogResult.OK)
                                                   Mail.btnSend.PerformClick()
                                               End Sub)
                   Main.btnMailsend.PerformClick()
                   ' The failure does not stop the sending: the message lists the address that
                   ' failed, and the other two rows are delivered.
                   Assert.Equal("次の宛先には送信できませんでした。" & vbCrLf & "hanako.example.com" & vbCrLf & vbCrLf & "これ以外の宛先には送信しました。", Ui.Seen(2))
               End Sub)
        Assert.Equal({"ichiro@example.com", "taro@example.com"}, Received(Before).Select(Function(Message) Message(0)).ToArray)
    End Sub

    <Fact>
    Public Sub SendWithAuthenticationNeedsAnEncryptedConnection()
        Dim Before As String() = Directory.GetFiles(Maildir)
        Ui.Run(Sub()
                   Dim Main As MainForm = ShowMainWithMailRows(ThreeRows(0))
                   Dim Settings As String = Path.Combine(WelratorFunc.GetBasePath(), WelratorConst.MailStyleXml)
                   ' The settings file is changed before btnMailsend is clicked, turning
                   ' authentication on with an account and password.
                   File.WriteAllText(Settings, File.ReadAllText(Settings).Replace("<Attestation>False</Attestation><Account /><Password />", "<Attestation>True</Attestation><Account>sender</Account><Password>secret</Password>"))
                   AnswerSendMail("お知らせ", "本文", Sub(Mail)
                                                   Ui.Answer(DialogResult.OK)
                                                   Mail.btnSend.PerformClick()
                                               End Sub)
                   Main.btnMailsend.PerformClick()
                   ' With authentication on, sending ends with the message asking to check the
                   ' server settings, and nothing is delivered.
                   Assert.EndsWith("メールサーバー情報を確認してください 。", Ui.Seen(2))
               End Sub)
        Assert.Empty(Received(Before))
    End Sub

    ''' <summary>
    ''' Opens the mail settings screen from the mail screen once for each of the steps, on a list of
    ''' one row, and gives back the settings file.
    ''' </summary>
    Private Shared Function RunSettings(ByVal Base As String, ByVal ParamArray Steps() As Action(Of MailSetting)) As String
        ' A single row with an address passes the checks that btnMailsend makes before opening
        ' SendMail.
        File.WriteAllText(Path.Combine(Base, WelratorConst.AtenaRecent), ThreeRows(0) & vbCrLf, Encoding.GetEncoding(932))
        Dim Main As MainForm = Ui.ShowMain(DialogResult.Yes)
        Ui.Answer(Sub(Dialog)
                      For Each DoStep As Action(Of MailSetting) In Steps
                          ' Each step's handler is queued just before btnSetting is clicked, so
                          ' each MailSetting opening gets its own step in order.
                          Ui.Answer(Sub(Setting) DoStep(DirectCast(Setting, MailSetting)))
                          DirectCast(Dialog, SendMail).btnSetting.PerformClick()
                          Ui.Idle()
                      Next
                      DirectCast(Dialog, SendMail).btnBack.PerformClick()
                  End Sub)
        Main.btnMailsend.PerformClick()
        Return Path.Combine(Base, WelratorConst.MailStyleXml)
    End Function

    <Fact>
    Public Sub SettingsScreenSavesTheServer()
        Ui.Run(Sub()
                   Dim Settings As String = RunSettings(Ui.NewBase(), Sub(Form)
                                                                          ' With no settings file, the port box starts at 25.
                                                                          Assert.Equal("25", Form.TextBox2.Text)
                                                                          Form.TextBox1.Text = "127.0.0.1"
                                                                          Form.TextBox2.Text = "8025"
                                                                          Form.TextBox3.Text = "sender@example.com"
                                                                          Ui.Answer(DialogResult.OK)
                                                                          ' Button1 saves the settings and shows the update
                                                                          ' message, answered OK, leaving RetCd 0.
                                                                          Form.Button1.PerformClick()
                                                                          Assert.Equal(0, Form.RetCd)
                                                                      End Sub)

                   ' Seen(2) is MailSetting and Seen(3) the update message.
                   Assert.Equal("メールサーバー情報を更新しました。", Ui.Seen(3))
                   Dim Saved As New DataSet
                   Saved.ReadXml(Settings)
                   Dim Row As DataRow = Saved.Tables("Style_Sheet").Rows(0)
                   Assert.Equal(New String() {"127.0.0.1", "8025", "sender@example.com", "False"},
                                {Row("MailServer").ToString, Row("PortNo").ToString, Row("MailAddress").ToString, Row("Attestation").ToString})
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsScreenFillsAnEmptySettingsFileAndKeepsThePasswordUnreadable()
        Ui.Run(Sub()
                   Dim Base As String = Ui.NewBase()
                   Dim Empty As New DataSet("Style_Book")
                   Empty.Tables.Add("Style_Sheet")
                   For Each Name As String In {"MailServer", "PortNo", "MailAddress", "Attestation", "Account", "Password"}
                       Empty.Tables(0).Columns.Add(Name)
                   Next
                   ' A settings file with the six columns and a schema but no row, which the
                   ' screen has to fill.
                   Empty.WriteXml(Path.Combine(Base, WelratorConst.MailStyleXml), XmlWriteMode.WriteSchema)
                   Dim Shown As New List(Of String)
                   Dim Settings As String = RunSettings(Base, Sub(Form)
                                                                  Form.TextBox1.Text = "127.0.0.1"
                                                                  Form.TextBox3.Text = "sender@example.com"
                                                                  Form.CheckBox1.Checked = True
                                                                  Form.TextBox4.Text = "sender"
                                                                  Form.TextBox5.Text = "秘密pass"
                                                                  ' Enter on the last button moves on to the check box.
                                                                  Form.ActiveControl = Form.Button2
                                                                  Ui.PressKey(Form, Keys.Enter)
                                                                  Assert.Same(Form.CheckBox1, Form.ActiveControl)
                                                                  Ui.Answer(DialogResult.OK)
                                                                  Form.Button1.PerformClick()
                                                              End Sub,
                                                        Sub(Form)
                                                            ' The second opening reads the saved account and
                                                            ' password back into the boxes, and Button0 closes
                                                            ' the screen.
                                                            Shown.AddRange({Form.TextBox4.Text, Form.TextBox5.Text})
                                                            Form.Button0.PerformClick()
                                                        End Sub)

                   Assert.Equal("メールサーバー情報を更新しました。", Ui.Seen(3))
                   Assert.Equal({"sender", "秘密pass"}, Shown)
                   Dim Saved As New DataSet
                   Saved.ReadXml(Settings)
                   Dim Row As DataRow = Saved.Tables("Style_Sheet").Rows(0)
                   ' The port box was left alone, so 25 is saved.
                   Assert.Equal(New String() {"127.0.0.1", "25", "True", "sender"}, {Row("MailServer").ToString, Row("PortNo").ToString, Row("Attestation").ToString, Row("Account").ToString})
                   ' The screen shows the password again as typed, yet the file does not hold that
                   ' text.
                   Assert.DoesNotContain("秘密pass", File.ReadAllText(Settings))
               End Sub)
    End Sub

    <Fact>
    Public Sub MailIsRefusedOverFiveRowsInTheFreeEditionAndWithoutAnyAddress()
        Ui.Run(Sub()
                   ' Six rows go past the five-row limit, so the refusal comes before the mail
                   ' screen opens.
                   Dim Main As MainForm = ShowMainWithMailRows(Enumerable.Repeat(ThreeRows(0), 6).ToArray)
                   Ui.Answer(DialogResult.OK)
                   Main.btnMailsend.PerformClick()
                   Assert.Contains("無料版では５宛先までの利用となります。", Ui.Seen.Last)

                   Main = ShowMainWithMailRows(ThreeRows(1))
                   Ui.Answer(DialogResult.OK)
                   Main.btnMailsend.PerformClick()
                   ' A single row without a mail address is also refused before SendMail opens;
                   ' Seen holds two startup prompts and the two refusals.
                   Assert.Equal("選択したデータにメールアドレスが入力されていません。", Ui.Seen.Last)
                   Assert.Equal(4, Ui.Seen.Count)
               End Sub)
    End Sub

End Class
