' A Windows Forms dialog that edits the outgoing mail server settings kept in an XML file under
' the base path from WelratorFunc.GetBasePath. On Load, InitForm blanks the fields and turns on
' KeyPreview. On Shown, the file is created with an empty Style_Sheet skeleton if it is absent,
' then read into Pv_dtSet, validated, and its first row is copied into the controls. The Set
' button writes the trimmed control values back into that same table and saves it to the file.
' RetCd starts at Pc_Error and becomes Pc_OK only through Back or a successful save; each exit
' hides the form rather than closing it, so the instance and RetCd stay readable.
Imports System.IO
Imports System.Xml

Public Class MailSetting

    '------------------------------------------------------------------------------------------
    '   変数
    '------------------------------------------------------------------------------------------
    Private Pv_FullPath As String                                       ' 基準パス格納
    ''' <summary>
    ''' Filled once by ReadXml in Shown and edited in place by Button1_Click; if Shown stopped
    ''' before the read, Tables("Style_Sheet") returns Nothing and the save lands in Button1_Click's
    ''' Catch.
    ''' </summary>
    Private Pv_dtSet As New DataSet                                     ' 様式設定データセット(XML読込)

    '------------------------------------------------------------------------------------------
    '   定数
    '------------------------------------------------------------------------------------------
    Private Const Pc_OK As Integer = 0                                  ' 正常終了
    ''' <summary>
    ''' Set as RetCd in the constructor, so any path that never assigns Pc_OK reports -1.
    ''' </summary>
    Private Const Pc_Error As Integer = -1                              ' 異常終了

    ''' <summary>
    ''' Kept as text because it goes straight into TextBox2 and from there into the XML, which holds
    ''' strings.
    ''' </summary>
    Private Const Pc_PortNo As String = "25"                            ' ポート番号規定値

    ''' <summary>戻り値</summary>
    Private _RetCd As Integer
    Public Property RetCd() As Integer
        Get
            Return _RetCd
        End Get
        Set(ByVal Value As Integer)
            _RetCd = Value
        End Set
    End Property

    '------------------------------------------------------------------------------------------
    '   メソッド
    '------------------------------------------------------------------------------------------
    '''<summary>
    '''    機能：コンストラクター
    '''  戻り：なし
    '''  引数：なし
    '''</summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.RetCd = Pc_Error                  ' 戻り値

    End Sub

    '''<summary>
    '''    機能：ロード処理
    '''  戻り：なし
    '''  引数：sender - オブジェクト
    '''        e      - イベントパラメータ
    '''</summary>
    Private Sub MailSetting_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Runs before Shown, so the controls are blank, with account and password disabled, until
        ' the file values arrive.
        InitForm()
    End Sub

    '''<summary>
    '''    機能：Shownイベント
    '''  戻り：なし
    '''  引数：sender - オブジェクト
    '''        e      - イベントパラメータ
    '''</summary>
    Private Sub MailSetting_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' Declared outside the Try so the Finally block can close the writer if building the file
        ' fails partway.
        Dim Sw_XML As StreamWriter = Nothing
        Dim Sv_File As String                                       ' 様式設定ファイル名
        Dim Sv_DtTbl As DataTable
        Dim Lv_Msg As String

        Try
            ' An empty base path stops everything before any file is touched.
            Me.Pv_FullPath = WelratorFunc.GetBasePath()
            If Me.Pv_FullPath = String.Empty Then
                Lv_Msg = "基準パスが取得できませんでした。" + vbCrLf _
                    + vbCrLf + "申し訳ありませんが『宛名くん』はご利用できません。"
                MessageBox.Show(Lv_Msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)

                Me.RetCd = Pc_Error
                Me.Hide()
                Exit Sub
            End If
            ' Button1_Click builds this path with the same concatenation, so the two must stay in
            ' step.
            Sv_File = Me.Pv_FullPath + "\" + WelratorConst.MailStyleXml

            '-----------------------------------------------------------
            '   様式設定ファイルが存在しない場合作成する
            '-----------------------------------------------------------
            'テストのため (<-- の下 の一行が入らないと ファイルが残らない)
            If System.IO.File.Exists(Sv_File) = True Then
                ' Renaming to .bak and straight back leaves the file under its own name; an
                ' IOException from either Move, such as when another process holds the file, is
                ' handled by the IOException handler below.
                System.IO.File.Move(Sv_File, Sv_File + ".bak")          ' 上記対策
                System.IO.File.Move(Sv_File + ".bak", Sv_File)          ' 上記対策
            Else
                ' Append is False, so the file is created fresh with the default UTF-8 encoding,
                ' which matches the declaration having no encoding attribute.
                Sw_XML = New StreamWriter(Sv_File, False)
                Dim Lv_XMLData As String = ""                           ' 書き込みデータ

                ' The skeleton has one Style_Sheet element with six empty children, so ReadXml
                ' infers a Style_Sheet table with those six columns and one row of empty values.
                Lv_XMLData += "<?xml version=""1.0"" standalone=""yes""?>" + vbCrLf
                Lv_XMLData += "<Style_Book>" + vbCrLf
                Lv_XMLData += "  <Style_Sheet>" + vbCrLf
                Lv_XMLData += "    <MailServer></MailServer>" + vbCrLf
                Lv_XMLData += "    <PortNo></PortNo>" + vbCrLf
                Lv_XMLData += "    <MailAddress></MailAddress>" + vbCrLf
                Lv_XMLData += "    <Attestation></Attestation>" + vbCrLf
                Lv_XMLData += "    <Account></Account>" + vbCrLf
                Lv_XMLData += "    <Password></Password>" + vbCrLf
                Lv_XMLData += "  </Style_Sheet>" + vbCrLf
                Lv_XMLData += "</Style_Book>"

                Sw_XML.Write(Lv_XMLData)
                Sw_XML.Close()
                Sw_XML = Nothing

                Me.TextBox1.Text = String.Empty                     ' 送信メールサーバー
                Me.TextBox2.Text = String.Empty                     ' 送信ポート番号
                Me.TextBox3.Text = String.Empty                     ' 送信元メールアドレス
                Me.CheckBox1.Checked = False                        ' 送信サーバー（SMTP）は認証が必要
                Me.TextBox4.Text = String.Empty                     ' アカウント名
                Me.TextBox5.Text = String.Empty                     ' パスワード
            End If

            ' ＸＭＬの読込
            Me.Pv_dtSet.ReadXml(Sv_File)

            ' 内容チェック
            Sv_DtTbl = Me.Pv_dtSet.Tables("Style_Sheet")
            If Not WelratorFunc.XmlCheck(Sv_DtTbl, WelratorConst.MailStyleXml) Then
                Lv_Msg = "『宛名くん』の様式設定ファイル「" + Sv_File + "」の形式に誤りがあります。" + vbCrLf _
                       + vbCrLf + "申し訳ありませんが『宛名くん』はご利用できません。"
                MessageBox.Show(Lv_Msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)

                Me.RetCd = Pc_Error
                Me.Hide()
                Exit Sub
            End If

            ' データテーブルの設定
            If Sv_DtTbl.Rows.Count = 0 Then
                ' A table with no rows leaves every field blank; Button1_Click adds the row on the
                ' first save.
                Me.TextBox1.Text = String.Empty                     ' 送信メールサーバー
                Me.TextBox2.Text = String.Empty                     ' 送信ポート番号
                Me.TextBox3.Text = String.Empty                     ' 送信元メールアドレス
                Me.CheckBox1.Checked = False                        ' 送信サーバー（SMTP）は認証が必要
                Me.TextBox4.Text = String.Empty                     ' アカウント名
                Me.TextBox5.Text = String.Empty                     ' パスワード
                Me.TextBox4.Enabled = False
                Me.TextBox5.Enabled = False
            Else
                ' Only row 0 is shown; any later rows stay in the table and are written back
                ' unchanged on save.
                Me.TextBox1.Text = Sv_DtTbl.Rows(0).Item("MailServer").ToString        ' 送信メールサーバー
                Me.TextBox2.Text = Sv_DtTbl.Rows(0).Item("PortNo").ToString            ' 送信ポート番号
                Me.TextBox3.Text = Sv_DtTbl.Rows(0).Item("MailAddress").ToString       ' 送信元メールアドレス
                ' Only the exact text "True", which Button1_Click writes, turns authentication on;
                ' "true", "False" or an empty value all leave it off.
                If Sv_DtTbl.Rows(0).Item("Attestation").ToString = "True" Then      ' 送信サーバー（SMTP）は認証が必要
                    Me.CheckBox1.Checked = True
                    Me.TextBox4.Enabled = True
                    Me.TextBox5.Enabled = True
                Else
                    Me.CheckBox1.Checked = False
                    Me.TextBox4.Enabled = False
                    Me.TextBox5.Enabled = False
                End If
                Me.TextBox4.Text = Sv_DtTbl.Rows(0).Item("Account").ToString          ' アカウント名
                ' The saved value went through ProtectPassword in Button1_Click, and here it goes
                ' through UnprotectPassword before display.
                Me.TextBox5.Text = WelratorFunc.UnprotectPassword(Sv_DtTbl.Rows(0).Item("Password").ToString)         ' パスワード
            End If

            ' A blank port, from a new skeleton or an empty element, falls back to "25", so the
            ' field never opens empty.
            If Me.TextBox2.Text = String.Empty Then
                Me.TextBox2.Text = Pc_PortNo
            End If

            ' フォーカス設定
            Me.ActiveControl = Me.TextBox1
            ' Selecting the server text means the first keystroke replaces it.
            Me.TextBox1.SelectAll()
        Catch exIO As IOException
            ' Only Err.Number 55 or 57 gets the file-in-use message; any other IOException shows
            ' its Err.Number in the message.
            If Err.Number = 55 Or Err.Number = 57 Then
                Lv_Msg = "『宛名くん』のメール設定ファイルが、別プロセスで使用中です。" + vbCrLf _
                    + vbCrLf + "終了してから再度実行してください。"
                MessageBox.Show(Lv_Msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)

                Me.RetCd = Pc_Error
                Me.Hide()
            Else
                Lv_Msg = "『宛名くん』のメール設定ファイル確認時にエラーが発生しました。" & vbCrLf _
                       & "Err.Number:" & Err.Number & vbCrLf _
                       & vbCrLf & "終了してから再度実行してください。"
                MessageBox.Show(Lv_Msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)

                Me.RetCd = Pc_Error
                Me.Hide()
            End If
        Catch ex As Exception
            ' Other failures, such as an XmlException from ReadXml on a malformed file, are shown
            ' with their message text.
            Lv_Msg = "『宛名くん』メール設定画面起動時にエラーが発生しました。" + vbCrLf _
                + vbCrLf + ex.Message
            MessageBox.Show(Lv_Msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)

            Me.RetCd = Pc_Error
            Me.Hide()
        Finally
            ' Sw_XML is reset to Nothing after a normal close, so this only closes a writer left
            ' open when Write threw.
            If Not Sw_XML Is Nothing Then
                Sw_XML.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Account and password are usable only while authentication is checked. Shown and InitForm
    ''' also set Enabled directly, because assigning the value Checked already has raises no
    ''' CheckedChanged.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If Me.CheckBox1.Checked Then
            Me.TextBox4.Enabled = True
            Me.TextBox5.Enabled = True
        Else
            Me.TextBox4.Enabled = False
            Me.TextBox5.Enabled = False
        End If
    End Sub

    '''<summary>
    '''    機能：キー押下処理（スルーキー）
    '''  戻り：なし
    '''  引数：sender - オブジェクト
    '''        e      - イベントパラメータ
    '''</summary>
    Private Sub MailSetting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Runs for every key because InitForm sets KeyPreview. Enter acts like Tab, and the first
        ' and last usable fields are wired to wrap into each other.
        Try
            Dim Sv_AcCtl As Control                                     ' コントロール

            ' 選択中のコントロールを取得
            Sv_AcCtl = Me.ActiveControl
            ' With no active control there is nothing to move from.
            If Sv_AcCtl Is Nothing Then Exit Sub

            ' Shift+Enter on TextBox1 jumps to the last usable field: TextBox5 when authentication
            ' is on, otherwise TextBox3, since TextBox4 and TextBox5 are then disabled.
            If Sv_AcCtl.Name = "TextBox1" And e.KeyCode = Windows.Forms.Keys.Enter _
            And e.Shift = True Then

                If Me.CheckBox1.Checked Then
                    Me.TextBox5.Focus()
                    Me.TextBox5.SelectAll()
                Else
                    Me.TextBox3.Focus()
                    Me.TextBox3.SelectAll()
                End If
                Exit Sub

            ElseIf Me.CheckBox1.Checked Then
                If Sv_AcCtl.Name = "TextBox5" And e.KeyCode = Windows.Forms.Keys.Enter _
                And e.Shift = False Then
                    Me.TextBox1.Focus()
                    Me.TextBox1.SelectAll()
                    Exit Sub
                End If
            Else
                If Sv_AcCtl.Name = "TextBox3" And e.KeyCode = Windows.Forms.Keys.Enter _
                And e.Shift = False Then
                    Me.TextBox1.Focus()
                    Me.TextBox1.SelectAll()
                    Exit Sub
                End If
            End If

            ' All other Enter presses move forward, or backward with Shift, with tab-stop-only,
            ' nested and wrap all True; Ctrl+Enter does not move, leaving Enter to multiline
            ' boxes.
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                If Not e.Control Then                                   ' 複数行対応のため
                    Me.SelectNextControl(Me.ActiveControl, Not e.Shift, True, True, True)
                End If

                ' A control whose name starts with "cmb" is cast to ComboBox; a TextBox has its
                ' text selected so typing overwrites it.
                If Me.ActiveControl.Name.Substring(0, 3) = "cmb" Then
                    CType(Me.ActiveControl, ComboBox).SelectAll()
                ElseIf TypeOf Me.ActiveControl Is TextBox Then
                    CType(Me.ActiveControl, TextBox).SelectAll()
                End If
            End If

        Catch ex As Exception
            ' The error is shown and then rethrown, so it still leaves the key handler.
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Throw
        End Try
    End Sub

    '''<summary>
    '''    機能：「戻　る」ボタン押下
    '''  戻り：なし
    '''  引数：sender - オブジェクト
    '''        e      - イベントパラメータ
    '''</summary>
    Private Sub Button0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button0.Click

        ' Back reports success without writing anything; edits in the controls are dropped and the
        ' file is left as it was.
        Me.RetCd = Pc_OK

        Me.Hide()
    End Sub

    '''<summary>
    '''    機能：「設　定」ボタン押下
    '''  戻り：なし
    '''  引数：sender - オブジェクト
    '''        e      - イベントパラメータ
    '''</summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim Sv_XMLPath As String            ' ＸＭＬパス
        Dim Sv_DtTbl As DataTable           ' データテーブル
        Dim Sv_Row As DataRow               ' データ行

        Try
            Me.TextBox1.BackColor = Color.White
            Me.TextBox2.BackColor = Color.White
            Me.TextBox3.BackColor = Color.White
            Me.TextBox4.BackColor = Color.White
            Me.TextBox5.BackColor = Color.White

            ' 入力チェックを行う
            Me.TextBox1.Text = Trim(Me.TextBox1.Text)
            ' The trimmed values are written back into the controls and then saved, so leading and
            ' trailing spaces never reach the file; this includes the password.
            Me.TextBox2.Text = Trim(Me.TextBox2.Text)
            Me.TextBox3.Text = Trim(Me.TextBox3.Text)
            Me.TextBox4.Text = Trim(Me.TextBox4.Text)
            Me.TextBox5.Text = Trim(Me.TextBox5.Text)

            ' データテーブルの設定
            Sv_DtTbl = Me.Pv_dtSet.Tables("Style_Sheet")
            ' Without a row, one is built with NewRow and filled by column name, which relies on
            ' the table having the six columns from the skeleton or the file.
            If Sv_DtTbl.Rows.Count = 0 Then
                Sv_Row = Sv_DtTbl.NewRow
                Sv_Row.Item("MailServer") = Me.TextBox1.Text          ' 送信メールサーバー
                Sv_Row.Item("PortNo") = Me.TextBox2.Text              ' 送信ポート番号
                Sv_Row.Item("MailAddress") = Me.TextBox3.Text         ' 送信元メールアドレス
                ' 送信サーバー（SMTP）は認証が必要
                If Me.CheckBox1.Checked = True Then
                    Sv_Row.Item("Attestation") = "True"
                Else
                    Sv_Row.Item("Attestation") = "False"
                End If
                Sv_Row.Item("Account") = Me.TextBox4.Text             ' アカウント名
                ' The password is stored protected. Account and password are saved even when
                ' authentication is off, because disabled boxes keep their text.
                Sv_Row.Item("Password") = WelratorFunc.ProtectPassword(Me.TextBox5.Text)            ' パスワード
                Sv_DtTbl.Rows.Add(Sv_Row)
            Else
                Sv_DtTbl.Rows(0).Item("MailServer") = Me.TextBox1.Text          ' 送信メールサーバー
                Sv_DtTbl.Rows(0).Item("PortNo") = Me.TextBox2.Text              ' 送信ポート番号
                Sv_DtTbl.Rows(0).Item("MailAddress") = Me.TextBox3.Text         ' 送信元メールアドレス
                ' 送信サーバー（SMTP）は認証が必要
                If Me.CheckBox1.Checked = True Then
                    Sv_DtTbl.Rows(0).Item("Attestation") = "True"
                Else
                    Sv_DtTbl.Rows(0).Item("Attestation") = "False"
                End If
                Sv_DtTbl.Rows(0).Item("Account") = Me.TextBox4.Text             ' アカウント名
                Sv_DtTbl.Rows(0).Item("Password") = WelratorFunc.ProtectPassword(Me.TextBox5.Text)            ' パスワード
            End If

            Sv_XMLPath = Me.Pv_FullPath + "\" + WelratorConst.MailStyleXml
            ' Overwrites the settings file with this table's contents, so Shown reads it back on
            ' the next open.
            Sv_DtTbl.WriteXml(Sv_XMLPath)

            MessageBox.Show("メールサーバー情報を更新しました。", "　完了メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Pc_OK is set only after WriteXml returns; any exception above sets Pc_Error instead.
            Me.RetCd = Pc_OK
            Me.Hide()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Me.RetCd = Pc_Error
            Me.Hide()
        End Try
    End Sub

    '''<summary>
    '''    機能：「規定値を使用」ボタン押下
    '''  戻り：なし
    '''  引数：sender - オブジェクト
    '''        e      - イベントパラメータ
    '''</summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ' Only the port is reset to "25"; nothing is saved until Set is pressed.
        Me.TextBox2.Text = Pc_PortNo
    End Sub

    '''<summary>
    '''    機能：初期処理
    '''  戻り：なし
    '''  引数：なし
    '''</summary>
    Public Sub InitForm()
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "『宛名くんPlus』 メールサーバー情報"

        Me.TextBox1.Text = String.Empty                     ' 送信メールサーバー
        Me.TextBox2.Text = String.Empty                     ' 送信ポート番号
        Me.TextBox3.Text = String.Empty                     ' 送信元メールアドレス
        Me.CheckBox1.Checked = False                        ' 送信サーバー（SMTP）は認証が必要
        Me.TextBox4.Text = String.Empty                     ' アカウント名
        Me.TextBox5.Text = String.Empty                     ' パスワード
        Me.TextBox4.Enabled = False
        Me.TextBox5.Enabled = False

        ' KeyPreview sends keys to MailSetting_KeyDown before the focused control, which the Enter
        ' navigation depends on.
        Me.KeyPreview = True                                ' キーイベント用

    End Sub

End Class
