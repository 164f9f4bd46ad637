' Implements a Windows Forms screen for composing one mail template and sending it to every
' address row of a grid that the caller passes in, with a test send and a preview. The subject and
' body boxes can be loaded from and saved to Shift_JIS text files, and the file name doubles as
' the subject. The send handler reads the SMTP settings from an XML file, copies the grid rows
' into DataSet1, and builds one DataSet2 row per address with the column placeholders filled in.
' It then either shows those rows in MailPreview or sends them one by one through SmtpClient.
' RetCd, Pv_SaveMode and the process current directory are shared state that the handlers update
' and the caller or later handlers read.
Imports System.Text
Imports System.Net
Imports System.Net.Mail
Imports System.IO
Imports log4net

Public Class SendMail
    Inherits System.Windows.Forms.Form

#Region "変数宣言"

    Private log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
    ''' <summary>
    ''' Base folder from WelratorFunc.GetBasePath, fetched again on every send or test; the mail
    ''' server XML file is looked up directly under it.
    ''' </summary>
    Private Pv_FullPath As String
    ''' <summary>
    ''' When True, only the grid rows the user has selected are mailed; set once by the constructor
    ''' and never changed here.
    ''' </summary>
    Private Pv_SelMode As Boolean
    ''' <summary>
    ''' Grid supplied by the caller. Its column headers become the placeholder names, its rows
    ''' become recipients, and cell 9 of each row is read as the mail address.
    ''' </summary>
    Private Pv_AtenaGrid As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Name of the subject or body box that last received focus, which the insert buttons write
    ''' into. Only those two boxes handle Enter, so clicking a button does not change it.
    ''' </summary>
    Private Pv_TextName As String
    ''' <summary>
    ''' True while the boxes match what was last opened or saved, or just after clearing; every text
    ''' change sets it False, and the back button reads it to decide whether to offer a save.
    ''' </summary>
    Private Pv_SaveMode As Boolean

    ''' <summary>
    ''' These are the values for RetCd. This class itself assigns only Pc_Cansel and Pc_Error, and
    ''' uses Pc_OK only as the threshold when checking the RetCd of the child forms.
    ''' </summary>
    Private Const Pc_OK As Integer = 0              'メニューへ制御OK
    Private Const Pc_Cansel As Integer = 9          'メニューへ制御OK（保存キャンセル）
    Private Const Pc_Error As Integer = -1          'メニューへ制御NG（エラー）

    ''' <summary>
    ''' Backing field for RetCd. The parameterless constructor leaves it at 0 (Pc_OK); the grid
    ''' constructor starts it at Pc_Error.
    ''' </summary>
    Private _RetCd As Integer
    Public Property RetCd() As Integer
        Get
            Return _RetCd
        End Get
        Set(ByVal Value As Integer)
            _RetCd = Value
        End Set
    End Property

#End Region

#Region "初期処理"

    'ロード
    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    'ロード
    Public Sub New(ByVal AtenaGrid As System.Windows.Forms.DataGridView, ByVal SelMode As Boolean)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Starting at Pc_Error means a caller only sees a normal close when the back button has
        ' explicitly set Pc_Cansel.
        RetCd = Pc_Error
        Pv_AtenaGrid = AtenaGrid
        Pv_SelMode = SelMode

    End Sub

    'フォームロード
    Private Sub SendMail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'フォームを設定
        Call FormClear()

        'カレントディレクトリ変更
        Environment.CurrentDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
    End Sub

    'テキストボックスにフォーカスが当たった時イベント
    Private Sub TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles txtKenmei.Enter, txtMessage.Enter


        'アクティブコントロールを格納
        Pv_TextName = Me.ActiveControl.Name

    End Sub

    'テキストが変更された場合
    Private Sub Mail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txtKenmei.TextChanged, txtMessage.TextChanged

        'メール情報の変更をセット
        Pv_SaveMode = False

    End Sub

#End Region

#Region "開くボタンイベント"

    ''' <summary>
    ''' Loads a text file into the boxes: the file name without extension becomes the subject and
    ''' the file contents become the body.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click


        Dim MailMessage As String     'メール本文

        Try

            '****************************************************
            '  テキスト読込ダイアログ表示
            '****************************************************
            Dim OpenFileDialog As New OpenFileDialog
            ' The dialog starts in the process current directory, which Load sets to the desktop
            ' and each successful open or save moves. RestoreDirectory keeps the dialog from
            ' moving it, which is why it is updated explicitly after reading.
            OpenFileDialog.InitialDirectory = Environment.CurrentDirectory
            OpenFileDialog.Filter = "入力ファイル(*.txt)|*.txt"
            OpenFileDialog.FilterIndex = 1
            OpenFileDialog.Title = "入力ファイルを指定してください"
            OpenFileDialog.RestoreDirectory = True
            OpenFileDialog.CheckFileExists = True
            OpenFileDialog.CheckPathExists = True

            ' Cancelling leaves both boxes and Pv_SaveMode untouched.
            If OpenFileDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            '****************************************************
            '  テキストファイルが存在していた場合
            '****************************************************
            If IO.File.Exists(OpenFileDialog.FileName) = False Then

                ' A file that vanished after the dialog returned is ignored without any message.
                Exit Sub

            End If

            '****************************************************
            '  ファイル読込
            '****************************************************

            'ファイルをオープン(２バイトの読込)
            Dim objSR As New System.IO.StreamReader(OpenFileDialog.FileName, System.Text.Encoding.GetEncoding("shift_jis"))

            ' The whole file is decoded as Shift_JIS, so files must be in that encoding to read
            ' correctly. For example, picking Notice.txt gives the subject "Notice" and the file's
            ' full text as the body.
            MailMessage = objSR.ReadToEnd
            ' Filling the boxes below fires Mail_TextChanged, which clears Pv_SaveMode; that is
            ' why Pv_SaveMode is set True only at the end of this Try.
            objSR.Close()

            '****************************************************
            '  テキストボックスに出力
            '****************************************************
            '件名
            txtKenmei.Text = IO.Path.GetFileNameWithoutExtension(OpenFileDialog.FileName)

            'メール内容
            txtMessage.Text = MailMessage

            '****************************************************
            '  カレントディレクトリを変更
            '****************************************************
            Environment.CurrentDirectory = IO.Path.GetDirectoryName(OpenFileDialog.FileName)

            '****************************************************
            '  保存編集状態全改
            '****************************************************
            Pv_SaveMode = True

        Catch ex As Exception


            'エラーメッセージを表示する
            MessageBox.Show(ex.Message, "エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)

            'メニューへ制御NG
            Me.RetCd = Pc_Error

            'フォーム非表示
            Me.Hide()

        End Try

    End Sub

#End Region

#Region "保存ボタンイベント"

    ''' <summary>
    ''' Writes the body to a chosen .txt file and keeps the subject equal to the file name, asking
    ''' first if the two differ.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click


        Dim sFileName As String       '保存先ファイル名(ガイド)

        '****************************************************
        '  保存ダイアログ表示
        '****************************************************
        Try

            '初期値セット
            Dim SaveFileDialog As New SaveFileDialog
            ' The subject is offered as the default file name, so an unchanged subject needs no
            ' confirmation.
            SaveFileDialog.InitialDirectory = Environment.CurrentDirectory
            SaveFileDialog.FileName = txtKenmei.Text
            SaveFileDialog.Filter = "出力ファイル(*.txt)|*.txt"
            SaveFileDialog.FilterIndex = 1
            SaveFileDialog.Title = "出力ファイルを指定してください"
            SaveFileDialog.RestoreDirectory = True
            SaveFileDialog.OverwritePrompt = True
            SaveFileDialog.CheckPathExists = True

            'ダイアログを表示して、OKをクリックされたとき
            If SaveFileDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            '****************************************************
            '  保存先ファイル名(ガイド)セット
            '****************************************************
            sFileName = System.IO.Path.GetFileNameWithoutExtension(SaveFileDialog.FileName)

            '件名と保存ファイル名が異なった場合------------------------------
            If txtKenmei.Text <> sFileName Then

                '結果の選択
                If MessageBox.Show("件名が指定したファイル名「" & sFileName & "」に置き換わりますがよろしいですか？", "確認", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                                = Windows.Forms.DialogResult.Yes Then

                    '件名を置き換え
                    txtKenmei.Text = sFileName

                Else
                    ' Declining the rename aborts the save; nothing is written and the file name
                    ' is not adopted.
                    Exit Sub

                End If
            End If
            '-----------------------------------------------------------------

            '****************************************************
            '  テキストボックスからファイルに出力
            '****************************************************
            'メール本文をファイルに出力
            Dim objSW As New StreamWriter(SaveFileDialog.FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
            ' Only the body goes into the file, as Shift_JIS, replacing any earlier contents; the
            ' subject survives only as the file name, which is how btnOpen_Click recovers it.
            objSW.Write(txtMessage.Text)
            ' Replacing the subject above fires TextChanged, so the current directory move and the
            ' Pv_SaveMode reset that follow must run after the write.
            objSW.Close()

            '****************************************************
            '  カレントディレクトリを変更
            '****************************************************
            Environment.CurrentDirectory = IO.Path.GetDirectoryName(SaveFileDialog.FileName)

            '****************************************************
            '  保存編集状態更改
            '****************************************************
            Pv_SaveMode = True

        Catch ex As IO.IOException

            '*****************************************************************
            '  保存ファイル出力時にエラーが発生した場合
            '*****************************************************************
            If Err.Number = 55 Or Err.Number = 57 Then

                'エラーメッセージを表示する
                Dim MsgSaveError As String
                ' For Err.Number 55 or 57 the user gets an "in use by another process" message and
                ' the form stays open, so the save can be retried.
                MsgSaveError = "保存ファイルが、別プロセスで使用中です。" & vbCrLf & vbCrLf & "終了してから再度やり直してください。"
                MessageBox.Show(MsgSaveError, "エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                'エラーメッセージを表示する
                Dim MsgSaveError As String
                ' Any other I/O failure reports the Err.Number, then closes the screen with
                ' Pc_Error.
                MsgSaveError = "保存ファイル確認時にエラーが発生しました。" & vbCrLf & "Err.Number:" & Err.Number & vbCrLf & vbCrLf & "操作を再度やり直してください。"
                MessageBox.Show(MsgSaveError, "エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)

                'メニューへ制御NG
                Me.RetCd = Pc_Error
                Me.Hide()
            End If

        Catch ex As Exception

            'エラーメッセージを表示する
            MessageBox.Show(ex.Message, "エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)

            'メニューへ制御NG
            Me.RetCd = Pc_Error

            'フォーム非表示
            Me.Hide()

        End Try

    End Sub

#End Region

#Region "設定ボタンイベント"

    ''' <summary>
    ''' Opens MailSetting modally, which is where the SMTP settings read by btnSend_Click are
    ''' edited.
    ''' </summary>
    Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click

        Try
            'メール設定フォームの実行
            Dim frmMailStyle As New MailSetting

            frmMailStyle.ShowDialog()

            'エラーチェック
            If frmMailStyle.RetCd < Pc_OK Then

                ' A negative RetCd from MailSetting, such as Pc_Error (-1), ends the whole
                ' application rather than just this form.
                MessageBox.Show("エラーが発生しましたので『宛名くん』を終了します。", _
                      "　申し訳ございません", _
                      MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Application.Exit stops the message loops; the following Exit Sub keeps the
                ' Dispose below from running on this path.
                Application.Exit()
                Exit Sub
            End If
            frmMailStyle.Dispose()

        Catch ex As Exception

            'エラーメッセージを表示する
            MessageBox.Show(ex.Message, "エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)

            'メニューへ制御NG
            Me.RetCd = Pc_Error

            'フォーム非表示
            Me.Hide()

        End Try

    End Sub

#End Region

#Region "メール送信メソッド"

    ''' <summary>
    ''' One handler serves Send, Test and Preview. Preview skips the subject and body checks and the
    ''' settings file, and stops after showing the rows; Test mails a single row made from the
    ''' column headers to the sender's own address.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btnSend.Click, btnTest.Click, btnPreview.Click

        Dim btnName As System.String
        Dim Btn As Windows.Forms.Button

        ' The branches below compare the button's Name against string literals, so renaming one of
        ' these buttons in the designer changes which path it takes.
        Btn = CType(sender, Windows.Forms.Button)
        btnName = Btn.Name

        '件名が無記入だった場合-------------------------------------------
        If btnName <> "btnPreview" Then
            ' An empty subject or body blocks Send and Test but not Preview.
            If txtKenmei.Text = String.Empty Then
                Dim MsgSend As String
                MsgSend = "件名を入力してください。"

                MessageBox.Show(MsgSend, "エラー", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)

                Exit Sub
            End If

            'メール本文が無記入だった場合----------------------------------------
            If txtMessage.Text = String.Empty Then
                Dim MsgSend As String
                MsgSend = "メール本文を入力してください。"

                MessageBox.Show(MsgSend, "エラー", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)

                Exit Sub
            End If

            ' The wait state is set only after validation passes, so the early exits above have
            ' nothing to restore. From here on, the Finally at the end calls ProcessControl("END")
            ' on every exit from the Try.
            ProcessControl("WAIT")

        End If

        Try

            '****************************************************
            '  変数定義
            '****************************************************

            Dim MailAddress As String = ""     '送信元メールアドレス
            Dim MailServer As String = ""      'SMTPサーバー
            ' 25 stays in force when the PortNo setting is not usable.
            Dim Port As Integer = 25           'ポート番号
            Dim Attestation As String = ""     'SMTP認証の有無
            Dim Account As String = ""         'アカウント名
            Dim Password As String = ""        'パスワード
            Dim j, i, k As Integer        '汎用カウンタ
            Dim FileName As String        'XMLファイル設定ファイル
            Dim Dts_Setting As DataTable  '設定情報データセット
            Dim Dts_MailSetting As DataSet   '設定情報データセット
            Dim MsgSend As String         'ダイアログメッセージハンドル
            Dim MsgCheckXml As String     'ダイアログメッセージハンドル
            Dim MsgNothingXml As String   'ダイアログメッセージハンドル


            '****************************************************
            '  設定情報設定ファイル名取得
            '****************************************************
            If btnName <> "btnPreview" Then
                ' Preview never enters this block, so MailServer and MailAddress remain empty;
                ' that is harmless because Preview returns before any sending.
                Pv_FullPath = WelratorFunc.GetBasePath

                '****************************************************
                '  パス未取得時の処理
                '****************************************************
                If Pv_FullPath = String.Empty Then

                    ' Without a base path the settings file cannot be located, so the screen
                    ' closes with Pc_Error.
                    MsgSend = "基準パスが取得できませんでした。" & vbCrLf & vbCrLf & "申し訳ありませんが『宛名くん』はご利用できません。"

                    MessageBox.Show(MsgSend, "エラー", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.RetCd = Pc_Error
                    Me.Hide()

                    Exit Sub

                End If

                '****************************************************
                '  メールサーバー情報設定ファイル名取得
                '****************************************************
                FileName = Pv_FullPath & "\" & WelratorConst.MailStyleXml

                'スタイル設定がない場合------------------------------------
                If IO.File.Exists(FileName) = False Then

                    'メッセージ定義
                    MsgCheckXml = "メールサーバー設定情報が確認できませんでした。" & vbCrLf & vbCrLf & "先にメールサーバー情報の設定を行ってください。"

                    MessageBox.Show(MsgCheckXml, "エラー", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                    ' A missing settings file only warns and keeps the form open, so the user can
                    ' run the settings button first.
                    Exit Sub
                End If

                '****************************************************
                '  XMLファイル読込
                '****************************************************
                Dts_MailSetting = New DataSet()
                ' Read or lock failures while loading this file surface as an IOException and are
                ' handled by the matching Catch near the end.
                Dts_MailSetting.ReadXml(FileName)

                '****************************************************
                '  設定情報データテーブルのセット
                '****************************************************
                Dts_Setting = Dts_MailSetting.Tables("Style_Sheet")

                'XML変換チェック
                If WelratorFunc.XmlCheck(Dts_Setting, WelratorConst.MailStyleXml) = False Then

                    'メッセージを表示する
                    MsgCheckXml = "『宛名くん』の様式設定ファイル「" & FileName _
                                            & "」の形式に誤りがあります。" & vbCrLf & vbCrLf _
                                            & "上記ファイルを削除してやり直してください。"

                    MessageBox.Show(MsgCheckXml, "エラー", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                    ' An invalid settings file stops the send but leaves the form open.
                    Exit Sub
                End If

                'スタイル設定がない場合------------------------------------
                If Dts_Setting.Rows.Count = 0 Then

                    'メッセージを表示する
                    MsgNothingXml = "メールサーバー設定情報が取得できませんでした。" & vbCrLf & vbCrLf & "先にメールサーバー情報の設定を行ってください。"

                    MessageBox.Show(MsgNothingXml, "エラー", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Exit Sub
                End If

                ' Only the first row of Style_Sheet is used; any further rows are ignored.
                MailServer = Dts_Setting.Rows(0).Item("MailServer").ToString
                If WelratorFunc.IsNumeric(Dts_Setting.Rows(0).Item("PortNo").ToString) = True Then
                    ' For example, "587" gives port 587; any text that WelratorFunc.IsNumeric
                    ' rejects falls back to 25.
                    Port = Convert.ToInt32(Dts_Setting.Rows(0).Item("PortNo").ToString)
                Else
                    Port = 25
                End If
                MailAddress = Dts_Setting.Rows(0).Item("MailAddress").ToString
                Attestation = Dts_Setting.Rows(0).Item("Attestation").ToString
                Account = Dts_Setting.Rows(0).Item("Account").ToString
                ' The stored password goes through WelratorFunc.UnprotectPassword before it is
                ' used as the SMTP credential.
                Password = WelratorFunc.UnprotectPassword(Dts_Setting.Rows(0).Item("Password").ToString)


                '----------------------------------------------------
                '  メールサーバー情報が不完全だった場合
                '----------------------------------------------------
                If MailServer = String.Empty Or MailAddress = String.Empty Then

                    'メッセージ定義
                    MsgNothingXml = "メールサーバー設定情報が未設定です。" & vbCrLf & vbCrLf & "先にメールサーバー情報の設定を行ってください。"

                    ' Only the server and the sender address are required here; Account and
                    ' Password are used only when Attestation is "True".
                    MessageBox.Show(MsgNothingXml, "エラー", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Exit Sub

                End If

            End If

            '****************************************************
            '  項目を出力用データテーブルに格納
            '****************************************************
            Dim dts_DataSet1 As New DataSet1 '検索した結果の宛名情報
            ' DataTable1 receives the grid values by position, plus a named mail address column.
            Dim dtrow_DataTable1 As DataSet1.DataTable1Row '検索した結果の宛名情報１行

            'テストの場合---------------------------------------------------
            If btnName = "btnTest" Then
                ' For Test, field j-1 holds the header text of grid column j. Each placeholder is
                ' therefore replaced by its own column name, and the single mail goes to the
                ' sender address.
                dtrow_DataTable1 = CType(dts_DataSet1.DataTable1.NewRow(), DataSet1.DataTable1Row)
                dtrow_DataTable1.BeginEdit()

                ' Columns 1 through Count-2 are copied, so column 0 and the last column are
                ' skipped. With 11 columns, j runs 1 to 9 and fills fields 0 to 8.
                For j = 1 To Me.Pv_AtenaGrid.Columns.Count - 2
                    dtrow_DataTable1.Item(j - 1) = Me.Pv_AtenaGrid.Columns.Item(j).HeaderText
                Next j
                dtrow_DataTable1.Item("メールアドレス") = MailAddress
                dtrow_DataTable1.EndEdit()
                dts_DataSet1.DataTable1.Rows.Add(dtrow_DataTable1)

            Else
                ' The last grid row (index Count-1) is never read.
                For k = 0 To Me.Pv_AtenaGrid.Rows.Count - 2

                    '選択送信を行う場合で選択されていない場合-----------------
                    If Pv_SelMode = True Then
                        ' In selection mode, unselected rows are skipped and do not count as blank
                        ' addresses.
                        If Pv_AtenaGrid.Rows(k).Selected = False Then
                            Continue For
                        End If
                    End If
                    dtrow_DataTable1 = CType(dts_DataSet1.DataTable1.NewRow(), DataSet1.DataTable1Row)
                    dtrow_DataTable1.BeginEdit()

                    For j = 1 To Me.Pv_AtenaGrid.Columns.Count - 2
                        dtrow_DataTable1.Item(j - 1) = Me.Pv_AtenaGrid.Rows(k).Cells(j).Value.ToString
                    Next j
                    ' The address always comes from cell 9, whatever the column count, and is
                    ' stored under its column name.
                    dtrow_DataTable1.Item("メールアドレス") = Pv_AtenaGrid.Rows(k).Cells(9).Value.ToString
                    dtrow_DataTable1.EndEdit()
                    dts_DataSet1.DataTable1.Rows.Add(dtrow_DataTable1)

                Next k
            End If
            '****************************************************
            '  出力用データテーブル作成
            '****************************************************
            Dim dts_DataSet2 As New DataSet2 'テンポラリテーブル
            Dim dtrow_DataTable2 As DataSet2.DataTable2Row  'テンポラリテーブル行
            Dim AddConv As String
            Dim RcdPos As Integer
            Dim BlankAddressFlg As Boolean

            '****************************************************
            '  テンポラリテーブルを以下の方針で作成
            '---------------------------------------------------
            '  CsvData.Row().Item(a)
            '   無記入でない場合　：宛先テーブルに格納
            '   無記入  の場合　　：
            '    一括送信の場合   ：宛先を無視する
            '   　　　                      無視したフラグを保持
            '    それ以外          ：後で追加処理
            '****************************************************
            BlankAddressFlg = False
            ' Builds one DataTable2 row per nonblank address: item 0 is the address, item 1 the
            ' subject and item 2 the body, both with placeholders already substituted for that
            ' recipient.
            For k = 0 To dts_DataSet1.DataTable1.Rows.Count - 1

                '無記入かつテストボタンクリック時はパスし、それ以外は処理
                If Trim(dts_DataSet1.DataTable1.Rows(k).Item("メールアドレス").ToString) <> String.Empty Then
                    dtrow_DataTable2 = CType(dts_DataSet2.DataTable2.NewRow(), DataSet2.DataTable2Row)
                    dtrow_DataTable2.BeginEdit()

                    dtrow_DataTable2.Item(0) = dts_DataSet1.DataTable1.Rows(k).Item("メールアドレス").ToString
                    dtrow_DataTable2.Item(1) = txtKenmei.Text
                    dtrow_DataTable2.Item(2) = txtMessage.Text

                    ' This loop runs to Count-1, one column further than the copy loops above.
                    For i = 1 To Me.Pv_AtenaGrid.Columns.Count - 1

                        ' The placeholder is built the same way Button1_Click builds it, so a
                        ' placeholder matches only if its text equals the column header exactly.
                        AddConv = WelratorConst.ExchangeElement.Replace(WelratorConst.ExchangeCharacter, Me.Pv_AtenaGrid.Columns.Item(i).HeaderText)

                        ' Grid column 9 holds the address, so its placeholder reads item 10 of the
                        ' DataTable1 row. Any other column i reads item i-1; for example, column 3
                        ' reads item 2, which was copied from Cells(3).
                        If i = 9 Then
                            RcdPos = 10
                        Else
                            RcdPos = i - 1
                        End If

                        ' Replace substitutes every occurrence of the placeholder in the subject
                        ' and body, not just the first.
                        dtrow_DataTable2.Item(1) = dtrow_DataTable2.Item(1).Replace(AddConv, dts_DataSet1.DataTable1.Rows(k).Item(RcdPos).ToString)
                        dtrow_DataTable2.Item(2) = dtrow_DataTable2.Item(2).Replace(AddConv, dts_DataSet1.DataTable1.Rows(k).Item(RcdPos).ToString)

                    Next i

                    dtrow_DataTable2.EndEdit()
                    dts_DataSet2.DataTable2.Rows.Add(dtrow_DataTable2)
                Else
                    ' The row is dropped and only the flag remembers it, so a single question
                    ' below covers every blank address.
                    BlankAddressFlg = True

                End If
            Next k
            '宛先未記入でパスされた場合
            If BlankAddressFlg = True Then
                ' Answering No abandons the whole send or preview; nothing has been sent at this
                ' point.
                If MessageBox.Show("メールアドレスが設定されていない宛先がありますが、" & vbCrLf & "送信対象外としてよろしいですか？", "確認", _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then

                    Exit Sub

                End If

            End If

            ' Preview hands the finished rows to MailPreview and returns without sending. A
            ' negative RetCd from the preview ends the application, as the settings button does.
            If btnName = "btnPreview" Then
                Dim frmMailPreview As New MailPreview(dts_DataSet2.DataTable2)

                frmMailPreview.ShowDialog()
                If frmMailPreview.RetCd < Pc_OK Then

                    MessageBox.Show("エラーが発生しましたので『宛名くん』を終了します。", _
                           "　申し訳ございません", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Application.Exit()
                    Exit Sub

                Else
                    frmMailPreview.Dispose()
                    Exit Sub
                End If

            End If

            '****************************************************
            '  テンポラリテーブルからメール送信
            '****************************************************

            Dim FailedAddress As String = ""   '送信できなかった宛先
            ' Each row gets its own MailMessage and SmtpClient, and both are disposed in the inner
            ' Finally whether or not the send succeeds.
            For i = 0 To dts_DataSet2.DataTable2.Rows.Count - 1

                'MailMessage作成
                Dim SendMailMessage As New MailMessage()
                ' The subject is encoded separately by EncodeMailHeader with this same encoding,
                ' because BodyEncoding applies only to the body.
                Dim EncodingJis As Encoding = Encoding.GetEncoding(50220)


                '****************************************************
                '  MailMessage設定
                '****************************************************

                'MailMessage本文の文字コードをJISにする
                SendMailMessage.BodyEncoding = System.Text.Encoding.GetEncoding(50220)
                'HTMLメールかどうかを設定する
                SendMailMessage.IsBodyHtml = False

                '優先度を設定する
                SendMailMessage.Priority = MailPriority.Normal

                'MailMessageの送信者を指定する
                SendMailMessage.From = New MailAddress(MailAddress)

                'SmtpClientを作成して、SMTPサーバーを指定する
                Dim SendMailClient As New SmtpClient(MailServer)

                'SmtpClientに、SMTPサーバーのポートを指定する
                SendMailClient.Port = Port

                '****************************************************
                '  SmtpClientでメールを直接送信できるようにする
                '****************************************************
                'SMTPサーバーを指定してSmtpClientを生成するので必要
                SendMailClient.DeliveryMethod = SmtpDeliveryMethod.Network
                ' A 1 ms idle time lets the pooled SMTP connection close almost at once instead of
                ' lingering between per-recipient clients. Mono has no ServicePoint for SMTP (it
                ' throws NotImplementedException) and closes the connection after each message.
                If Type.GetType("Mono.Runtime") Is Nothing Then SendMailClient.ServicePoint.MaxIdleTime = 1

                '****************************************************
                'SMTP認証を行う
                '****************************************************
                If Attestation = "True" Then
                    ' Authentication is used only when the stored Attestation text is exactly
                    ' "True", and TLS is switched on together with the credentials.
                    SendMailClient.Credentials = New System.Net.NetworkCredential(Account, Password)
                    'アカウント名とパスワードは暗号化した接続（STARTTLS）でのみ送る
                    SendMailClient.EnableSsl = True
                End If

                '****************************************************
                '  MailMessage設定
                '****************************************************
                Try
                    '受信者を指定する
                    SendMailMessage.To.Add(New MailAddress(dts_DataSet2.DataTable2.Rows(i).Item("メールアドレス").ToString))

                    'MailMessage件名を設定する
                    SendMailMessage.Subject = EncodeMailHeader(dts_DataSet2.DataTable2.Rows(i).Item("件名").ToString, EncodingJis)

                    'MailMessage本文を設定する
                    SendMailMessage.Body = dts_DataSet2.DataTable2.Rows(i).Item("本文").ToString

                    'メールの送信
                    SendMailClient.Send(SendMailMessage)
                Catch ex As Exception When TypeOf ex Is SmtpFailedRecipientException Or TypeOf ex Is FormatException
                    '形式に誤りのある宛先・サーバーが受け付けない宛先は飛ばし、残りの宛先へ送信を続ける
                    FailedAddress += vbCrLf & dts_DataSet2.DataTable2.Rows(i).Item("メールアドレス").ToString
                Finally
                    '後始末
                    SendMailMessage.Dispose()
                    ' Disposing the client here, together with the short idle time above, ends the
                    ' SMTP connection before the next recipient's client is created.
                    SendMailClient.Dispose()
                End Try
            Next
            ' Each skipped address was appended with a leading line break, so the message lists
            ' them one per line.
            If FailedAddress = "" Then
                MessageBox.Show("メールを送信しました。", _
                   "　完了メッセージ", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Recipients that failed individually are reported, while every other row was
                ' sent.
                MessageBox.Show("次の宛先には送信できませんでした。" & FailedAddress & vbCrLf & vbCrLf & "これ以外の宛先には送信しました。", _
                   "エラー", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As IO.IOException

            ' This handles I/O failures, mainly from reading the settings XML. In both branches
            ' the screen closes with Pc_Error; Err.Number 55 and 57 only change the wording of the
            ' message.
            Dim MsgNothingXml As String

            '*****************************************************************
            '  メールサーバー設定ファイル読込時にエラーが発生した場合
            '*****************************************************************
            If Err.Number = 55 Or Err.Number = 57 Then

                'メッセージ定義
                MsgNothingXml = "『宛名くん』のメールサーバー設定情報が、別プロセスで使用中です。" & vbCrLf & vbCrLf & "終了してから再度実行してください。"
                'エラーメッセージを表示する
                MessageBox.Show(MsgNothingXml, "エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)

                'メニューへ制御NG
                Me.RetCd = Pc_Error
                Me.Hide()

            Else

                'メッセージ定義
                MsgNothingXml = "『宛名くん』のメールサーバー設定情報の確認時にエラーが発生しました。" & vbCrLf & "Err.Number:" & Err.Number & vbCrLf & vbCrLf & "終了してから再度実行してください。"

                'エラーメッセージを表示する
                MessageBox.Show(MsgNothingXml, "エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)

                'メニューへ制御NG
                Me.RetCd = Pc_Error
                Me.Hide()

            End If
        Catch ex As SmtpException
            ' 失敗した場合---------------------------------------
            Dim MsgMailError As String

            ' Any SmtpException other than the per-recipient one caught inside the loop stops the
            ' loop here. Recipients before it are already sent, the rest are not, and no success
            ' message appears.
            MsgMailError = ex.Message & vbCrLf & CStr(ex.StatusCode) & vbCrLf & "メールサーバー情報を確認してください 。"
            MessageBox.Show(MsgMailError, "エラー", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As FormatException
            ' A FormatException arrives here when it is raised outside the inner Try, for example
            ' from New MailAddress with the sender address, so no mail is sent.
            Dim MsgMailError As String

            MsgMailError = "メールの送信に失敗しました 。" & vbCrLf & ex.Message
            MessageBox.Show(MsgMailError, "エラー", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception

            'エラーメッセージを表示する
            MessageBox.Show(ex.Message, "エラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)

            'メニューへ制御NG
            Me.RetCd = Pc_Error

            'フォーム非表示
            Me.Hide()

        Finally
            ' WaitBox---------------------------------------------
            ProcessControl("END")
        End Try

    End Sub

#End Region

#Region "戻るボタンイベント"

    ''' <summary>
    ''' Closes the screen with Pc_Cansel, first offering to save unsaved edits as a Shift_JIS .txt
    ''' file.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        Dim NewFullPath As String       '保存先ファイル名
        Dim DialogResult As DialogResult        'ダイアログ結果
        Dim sFileName As String       '保存先ファイル名(ガイド)

        '****************************************************
        '  保存済みの場合　そのまま復帰
        '****************************************************
        If Pv_SaveMode = True Then

            '****************************************************
            '  画面クリアし復帰
            '****************************************************
            Me.RetCd = Pc_Cansel
            ' With nothing unsaved, the screen closes without any prompt.
            Me.Hide()
            Exit Sub
        End If

        '****************************************************
        '  保存されていない場合の確認ダイアログ表示
        '****************************************************
        DialogResult = MessageBox.Show("メールの内容が変更されています。閉じる前に保存しますか？", "確認", _
                                             MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, _
                                             MessageBoxDefaultButton.Button1)
        '*****************************************
        ' はい　名前を付けて保存
        '　　　　　　　　（下記へ）
        '*****************************************
        If DialogResult = Windows.Forms.DialogResult.Yes Then

        ElseIf DialogResult = Windows.Forms.DialogResult.No Then

            '*****************************************
            ' いいえ　そのまま復帰
            '*****************************************
            Me.RetCd = Pc_Cansel
            ' No discards the edits and still reports Pc_Cansel.
            Me.Hide()
            Exit Sub

        ElseIf DialogResult = Windows.Forms.DialogResult.Cancel Then
            '*****************************************
            ' キャンセル　処理中止
            '*****************************************
            Exit Sub

        End If

        '****************************************************
        '  保存先ファイル名を設定
        '****************************************************
        NewFullPath = Environment.CurrentDirectory & "\" & Trim(txtKenmei.Text) & ".txt"

        ' The default target is the subject plus .txt in the current directory; for example,
        ' subject " Notice " in C:\mail gives C:\mail\Notice.txt. If that file exists, it is
        ' overwritten without a dialog.
        If IO.File.Exists(NewFullPath) = False Then

            ' The dialog appears only when no file matches the subject; the dialog suggests the
            ' untrimmed subject text as the file name.
            Dim SaveFileDialog As New SaveFileDialog
            SaveFileDialog.InitialDirectory = Environment.CurrentDirectory
            SaveFileDialog.FileName = txtKenmei.Text
            SaveFileDialog.Filter = "出力ファイル(*.txt)|*.txt"
            SaveFileDialog.FilterIndex = 1
            SaveFileDialog.Title = "出力ファイルを指定してください"
            SaveFileDialog.RestoreDirectory = True
            SaveFileDialog.OverwritePrompt = True
            SaveFileDialog.CheckPathExists = True

            'ダイアログを表示して、OKをクリックされたとき
            If SaveFileDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            '****************************************************
            '  保存先ファイル名(ガイド)セット
            '****************************************************
            sFileName = System.IO.Path.GetFileNameWithoutExtension(SaveFileDialog.FileName)

            '件名と保存ファイル名が異なった場合------------------------------
            If txtKenmei.Text <> sFileName Then

                '結果の選択
                If MessageBox.Show("件名が指定したファイル名「" & sFileName & "」に置き換わりますがよろしいですか？", "確認", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                                <> Windows.Forms.DialogResult.Yes Then
                    ' Declining the rename keeps the form open and writes nothing.
                    Exit Sub
                End If

                '件名を置き換え
                txtKenmei.Text = sFileName
            End If
            '-----------------------------------------------------------------

            NewFullPath = SaveFileDialog.FileName

        End If

        '****************************************************
        '  テキストボックスからファイルに出力
        '****************************************************
        Try
            ' A write failure shows the error and returns to the form, leaving RetCd and the
            ' current directory unchanged.
            Dim objSW As New StreamWriter(NewFullPath, False, System.Text.Encoding.GetEncoding("shift_jis"))
            objSW.Write(txtMessage.Text)
            objSW.Close()
        Catch ex As Exception
            'エラーメッセージを表示して画面に戻る
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        '****************************************************
        '  カレントディレクトリを変更
        '****************************************************
        Environment.CurrentDirectory = IO.Path.GetDirectoryName(NewFullPath)

        '****************************************************
        '  画面クリアし復帰（保存日付け更新）
        '****************************************************
        Me.RetCd = Pc_Cansel
        ' After a successful save the result is the same Pc_Cansel as a discard, so the caller
        ' cannot tell the two apart.
        Me.Hide()

    End Sub

#End Region

#Region "ボタンイベント"
    ''' <summary>
    ''' Nine insert buttons share this handler. The clicked button is the active control, and its
    ''' label with line breaks removed becomes the placeholder name, which must match a grid header
    ''' for substitution to work.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click,
                        Button6.Click, Button7.Click, Button8.Click, Button9.Click

        Dim ExchangeDetails As String       '項目名変換結果

        '対応文言へ復帰
        ExchangeDetails = WelratorConst.ExchangeElement.Replace(WelratorConst.ExchangeCharacter, Me.ActiveControl.Text.Replace(vbCrLf, ""))

        '件名
        If Pv_TextName = "txtKenmei" Then
            ' SelectedText replaces any selection or inserts at the caret. Focus is then returned
            ' to the box so typing can continue, and the change marks the mail as unsaved through
            ' TextChanged.
            txtKenmei.SelectedText = ExchangeDetails
            Me.ActiveControl = txtKenmei
        End If

        'メール内容
        If Pv_TextName = "txtMessage" Then
            ' Only one of these two branches can apply, because Pv_TextName holds exactly one box
            ' name.
            txtMessage.SelectedText = ExchangeDetails
            Me.ActiveControl = txtMessage
        End If

    End Sub
#End Region


#Region "クリア処理＿コントロールクリア関連"


    'フォームクリア
    Public Sub FormClear()

        '中央にフォームを表示
        StartPosition = FormStartPosition.CenterScreen

        'フォームタイトル
        Text = "『宛名くんPlus』 メール一括送信"

        '件名の初期化
        txtKenmei.Text = ""
        ' Clearing a non-empty box fires Mail_TextChanged and sets Pv_SaveMode False, so it is
        ' reset to True only after both boxes are cleared.
        txtMessage.Text = ""

        ' The subject box gets focus and is recorded, so the insert buttons target the subject
        ' until the body box is entered.
        Me.ActiveControl = txtKenmei                'フォーカス
        Pv_TextName = Me.ActiveControl.Name         'アクティブコントロール

        '編集状態初期化
        Pv_SaveMode = True

    End Sub
    ''' <summary>
    ''' Switches the form between busy and normal states according to a flag string; this file calls
    ''' it only with "WAIT" and "END".
    ''' </summary>
    Private Sub ProcessControl(ByVal Flg As String)

        Try

            ' "ON" also hides and disables the whole form; only "OFF" makes it visible and enabled
            ' again.
            If Flg = "ON" Then
                Me.Text = "メール一括送信" & " --> " & "メール送信処理中！！"
                Me.Cursor = Cursors.WaitCursor
                Me.Enabled = False
                Me.Visible = False


            ElseIf Flg = "OFF" Then

                Me.Cursor = Cursors.Default
                Me.Visible = True
                Me.Enabled = True
                Me.Text = "メール一括送信"
            ElseIf Flg = "WAIT" Then
                ' "WAIT" changes only the title and cursor, and the form stays visible and
                ' enabled.
                Me.Text = "メール一括送信" & " --> " & "メール送信処理中！！"
                Me.Cursor = Cursors.WaitCursor
            Else
                ' Any other flag, such as "END", restores the cursor and title but leaves Visible
                ' and Enabled untouched.
                Me.Cursor = Cursors.Default
                Me.Text = "メール一括送信"
            End If

        Catch ex As Exception
            ' Throw without an argument rethrows the original exception with its stack trace to
            ' the caller.
            Throw
        End Try

    End Sub

    'メールエンコード変換処理
    Private Function EncodeMailHeader(ByVal str As String, ByVal enc As Encoding) As String

        ' The whole string becomes one Base64 block of its bytes in the given encoding, however
        ' long it is.
        Dim encStr As String = System.Convert.ToBase64String(enc.GetBytes(str))
        ' The block is wrapped as an RFC 2047 encoded word named by BodyName. For example, "AB" in
        ' code page 50220 gives bytes 41 42, Base64 "QUI=", and the result =?iso-2022-jp?B?QUI=?=.
        encStr = String.Format("=?{0}?B?{1}?=", enc.BodyName, encStr)
        Return encStr

    End Function


#End Region


End Class
