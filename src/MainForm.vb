' Main window of an address-label tool: it keeps an address list in the grid dgvMeisai, reads and
' writes that list as CSV or Excel files, and hands it to print and mail dialogs. Startup in
' MainForm_Load resolves a base folder, runs the setup steps in a fixed order, and can restore the
' list saved at the last close; MainForm_FormClosing writes that list back. Imports go through
' GetGridSet to CsvGridSet or xlsGridSet, exports through PutGridGet and MakeAddressBook. All of
' them use a style row from an XML file that maps grid columns to file field positions, and all of
' them rebind the grid through the shared DataTable0. Customer fields loaded by InitializeForm
' decide which buttons are gated, and the grid renumbers its first column whenever rows are added
' or removed.
Imports System.IO
Imports System.Text
Public Class MainForm

    ''' <summary>
    ''' log4net logger keyed to this class. Every handler writes exception messages to it with Error
    ''' and step names such as "Abend ..." with Debug.
    ''' </summary>
    Private log As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod.DeclaringType)
    ''' <summary>
    ''' The customer code, name, licence count and use limit are filled by InitializeForm through
    ''' WelratorFunc.GetCustomerInfo. When that call fails, fixed fallback values replace them.
    ''' Several button handlers compare Pv_CustomerCode against the fallback code to block or limit
    ''' features.
    ''' </summary>
    Private Pv_CustomerCode As String
    Private Pv_CustomerName As String
    Private Pv_LicenceCount As Integer
    ''' <summary>
    ''' Kept as an eight-digit yyyyMMdd string. btnPrint compares it as text with today's date in
    ''' the same format, which orders correctly only because both strings have the same length with
    ''' the year first.
    ''' </summary>
    Private Pv_UsedLimit As String
    Private Pv_Version As String
    ''' <summary>
    ''' Base folder returned by GetBasePath. The recent-list file, the style XML and the address
    ''' book template are all found by joining this path and a file name with "\".
    ''' </summary>
    Private Pv_FullPath As String
    ''' <summary>
    ''' When True, grid column 4 is shown and columns 2 to 7 are each 175 wide. When False, column 4
    ''' is hidden, the other columns are 190 wide, and row paste skips column 4.
    ''' </summary>
    Private Pv_J3Flg As Boolean = True
    ''' <summary>
    ''' When True, ClearControls hides the setup button.
    ''' </summary>
    Private Pv_DemoFlg As Boolean = False
    ''' <summary>
    ''' Raised for the length of each bulk grid load or write (GetGridSet, CsvGridSet, xlsGridSet,
    ''' PutGridGet, MakeAddressBook) and lowered again in each of their Finally blocks.
    ''' </summary>
    Private Pv_GridEventFlg As Boolean = False
    ''' <summary>
    ''' Set only by the constructor that takes a parameter. MainForm_Load then requests exit before
    ''' doing any setup.
    ''' </summary>
    Private Pv_RunFlg As Boolean = False
    ''' <summary>
    ''' Set when MainForm_Load has finished; only then does MainForm_FormClosing save the list.
    ''' </summary>
    Private Pv_LoadFlg As Boolean = False


    '動作条件の変数
    Private Pv_SelectNo As Integer
    ''' <summary>
    ''' Together with Pv_SelectNo above, these hold the choices returned by CsvForm in
    ''' btnInOut_Click. They are the style number, the file path, and whether the first line or
    ''' sheet row is a title row; GetGridSet and PutGridGet read them afterwards.
    ''' </summary>
    Private Pv_SelectFile As String
    Private Pv_TitleFlg As Boolean
    ''' <summary>
    ''' True after a copy and False after a cut, from either the grid shortcuts or the row context
    ''' menu.
    ''' </summary>
    Private Pv_CopyMode As Boolean

    ''' <summary>
    ''' Normal start: Pv_RunFlg stays False, so MainForm_Load runs the full startup sequence.
    ''' </summary>
    Public Sub New()

        log.Debug("Begin AtenaKun")
        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        Pv_RunFlg = False
    End Sub

    ''' <summary>
    ''' The ParamFile value is not stored. Setting Pv_RunFlg makes MainForm_Load call
    ''' Application.Exit as its first action.
    ''' </summary>
    Public Sub New(ByVal ParamFile As String)
        log.Debug("Begin AtenaKun for Program")
        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        Pv_RunFlg = True

    End Sub

    ''' <summary>
    ''' Runs startup steps in order, recording each step's name in exFuncName so that one Catch can
    ''' pick a matching message. Any failure shows an error and requests exit. Pv_LoadFlg is set
    ''' only when every step completes, which is what lets FormClosing save the list later.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Holds the name of the step in progress. If an exception escapes, the Select Case in the
        ' Catch matches this name, and a name with no Case gets the generic screen-display
        ' message.
        Dim exFuncName As String = String.Empty


        Try
            log.Debug("MainForm_Load")
            ' Application.Exit only posts the shutdown and returns, so Exit Sub is needed to stop
            ' the rest of the load from running.
            If Pv_RunFlg = True Then
                Application.Exit()
                Exit Sub
            End If
            ' Registered only on a normal start, so the "End" debug line is written only for runs
            ' that got past the Pv_RunFlg check.
            AddHandler Application.ApplicationExit, AddressOf Application_ApplicationExit

            ' Base path first: every later step builds file paths from Pv_FullPath.
            exFuncName = "GetBasePath"
            '基準パスの取得
            Pv_FullPath = WelratorFunc.GetBasePath()

            ' An empty base path means nothing else can be located. The form shows an error,
            ' requests exit, and returns before any file access.
            If Pv_FullPath = String.Empty Then
                Dim msg As String
                msg = "基準パスが取得できませんでした。" + vbCrLf + vbCrLf _
                    + "申し訳ありませんが『宛名くん』はご利用できません。"

                MessageBox.Show(msg, "重大なエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                log.Debug("Abend GetBasePath")
                Application.Exit()
                Exit Sub
            End If

            ' A False result is handled like a failure; an exception from the call instead lands
            ' in the Catch under this step name.
            exFuncName = "SystemIniCopy"
            'システムファイルのコピー(無条件)
            If Not WelratorFunc.SystemIniCopy() Then
                Dim msg As String
                msg = "初期設定ファイルが取得できませんでした。" + vbCrLf + vbCrLf _
                    + "申し訳ありませんが『宛名くん』はご利用できません。"

                MessageBox.Show(msg, "重大なエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                log.Debug("Abend SystemIniCopy")
                Application.Exit()
                Exit Sub

            End If

            exFuncName = "InitializeForm"
            ' InitializeForm loads the customer fields and sets KeyPreview before the grid is
            ' prepared.
            Me.InitializeForm()

            exFuncName = "ClearForm"
            ' Clears any rows and binds the grid to the designer table in DataSet0, so
            ' ClearControls below has a bound grid whose cell (1, 0) exists.
            Me.ClearForm()

            'コントロール関連の初期化メソッドを呼び出す
            exFuncName = "ClearControls"
            ' True enables all main buttons and applies the setup-button visibility.
            Me.ClearControls(True)

            '自動保存情報
            exFuncName = "AtenaRecent"

            Dim FileN As String

            ' Same path that MainForm_FormClosing deletes and rewrites, so this reads back the
            ' list saved at the previous close.
            FileN = Pv_FullPath & "\" & WelratorConst.AtenaRecent

            Dim recentMsg As String
            Dim res As DialogResult

            ' Without a saved file there is no prompt, and the grid keeps the empty designer table
            ' from ClearForm.
            If File.Exists(FileN) Then
                Dim recentData As New ArrayList
                ' Code page 932 matches the writer in MainForm_FormClosing. With quoted fields
                ' enabled, a doubled quote inside a field is read back as a single quote, undoing
                ' the escaping done on save.
                Dim openCsv As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileN, System.Text.Encoding.GetEncoding(932))
                ' 区切り文字はコンマ
                openCsv.TextFieldType = FileIO.FieldType.Delimited
                openCsv.Delimiters = New String() {","}
                openCsv.HasFieldsEnclosedInQuotes = True
                openCsv.TrimWhiteSpace = True


                recentMsg = "前回終了時の内容を表示しますか？" & vbCrLf + vbCrLf _
                        & "表示する［はい］、表示しない［いいえ］"
                ' Answering No still closes the parser and binds an empty new table. The list then
                ' stays empty, and the next close overwrites the saved file with whatever the grid
                ' holds by then.
                res = MessageBox.Show(recentMsg, "『宛名くんPlus』を開始します。。。確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If res = DialogResult.Yes Then
                    ' Each ReadFields call returns one record as a string array, even for a record
                    ' that spans lines inside quotes.
                    While Not openCsv.EndOfData
                        ' 行を読み込む
                        Dim row As String() = openCsv.ReadFields()
                        recentData.Add(row)
                    End While
                End If
                ' 開放
                openCsv.Close()


                'ファイル←→gridのマッピング
                '画面表示
                ' The grid is bound to this fresh table below; the table inside DataSet0 is not
                ' changed. The column names must match the DataPropertyName of the grid columns,
                ' since AutoGenerateColumns is False; a column with a mismatched name shows blank.
                Dim DtGridSet As DataTable = New DataTable

                ' Column order matters as well as names: the loop below, FormClosing, print checks
                ' and the mail handlers all address cells by index, and index 9 is treated as the
                ' mail address.
                DtGridSet.Columns.Add("番号", GetType(String))
                DtGridSet.Columns.Add("郵便番号", GetType(String))
                DtGridSet.Columns.Add("住所１", GetType(String))
                DtGridSet.Columns.Add("住所２", GetType(String))
                DtGridSet.Columns.Add("住所３", GetType(String))
                DtGridSet.Columns.Add("宛名１", GetType(String))
                DtGridSet.Columns.Add("宛名２", GetType(String))
                DtGridSet.Columns.Add("宛名３", GetType(String))
                DtGridSet.Columns.Add("備考", GetType(String))
                DtGridSet.Columns.Add("メールアドレス", GetType(String))

                ' Running row number written into column 0. It restarts at 1 because the saved
                ' file holds only columns 1 to 9.
                Dim iNoSet As Integer = 0
                Dim Rownum As Integer = 0


                'Define値取得
                Rownum = necItemCount.ATENA_PART
                ' Field k - 1 of a saved line goes to column k for k = 1 to ATENA_PART. A line
                ' with three fields fills columns 1 to 3 and blanks the rest; fields past
                ' ATENA_PART are ignored.
                For Each lineData As String() In recentData
                    Dim row As DataRow
                    row = DtGridSet.NewRow
                    '現在の抽出件数を保持
                    iNoSet += 1

                    ' The number comes from the counter and not from the file.
                    row(0) = iNoSet

                    For cI As Integer = 1 To Rownum
                        If cI > lineData.Length Then
                            row(cI) = ""
                        Else
                            row(cI) = lineData(cI - 1)
                        End If

                    Next
                    DtGridSet.Rows.Add(row)
                Next
                '全件表示
                DataTable0 = DtGridSet
                ' DataTable0 is the table that the row paste and insert handlers add rows to, so
                ' it must point at the table the grid is bound to.
                dgvMeisai.DataSource = DataTable0

                ' 縦と横にスクロールバーが必要な時に表示する
                Me.dgvMeisai.ScrollBars = ScrollBars.Both


                ' Print and mail ask about "selected rows only" whenever any row is selected, so
                ' no row is left preselected after binding.
                Me.dgvMeisai.ClearSelection()

            End If
            ' Reached both when a saved list was shown and when there was none.
            Pv_LoadFlg = True
        Catch ex As Exception
            ' Err.Number is reported next to the exception message in every case, and each case
            ' then ends the application.
            log.Error(ex.Message)
            Select Case exFuncName
                Case "GetBasePath"
                    Dim msg As String
                    msg = "基準パスが取得できませんでした。" + vbCrLf + vbCrLf _
                        + "エラー番号 : " & Err.Number & vbCrLf & ex.Message + vbCrLf + vbCrLf _
                        + "申し訳ありませんが『宛名くん』はご利用できません。" + vbCrLf + vbCrLf _
                        + "サポート窓口までお問い合わせください。"
                    MessageBox.Show(msg, "重大なエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Case "SystemIniCopy"
                    Dim msg As String
                    msg = "初期設定ファイルが取得できませんでした。" + vbCrLf + vbCrLf _
                        + "エラー番号 : " & Err.Number & vbCrLf & ex.Message + vbCrLf + vbCrLf _
                        + "申し訳ありませんが『宛名くん』はご利用できません。" + vbCrLf + vbCrLf _
                        + "サポート窓口までお問い合わせください。"

                    MessageBox.Show(msg, "重大なエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Case "InitializeForm"
                    Dim msg As String
                    msg = "フォーム初期処理にてエラーが検出されました。" + vbCrLf + vbCrLf _
                        + "エラー番号 : " & Err.Number & vbCrLf & ex.Message + vbCrLf + vbCrLf _
                        + "申し訳ありませんが『宛名くん』はご利用できません。" + vbCrLf + vbCrLf _
                        + "サポート窓口までお問い合わせください。"

                    MessageBox.Show(msg, "重大なエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Case "ClearForm"
                    Dim msg As String
                    msg = "フォーム初期化にてエラーが検出されました。" + vbCrLf + vbCrLf _
                        + "エラー番号 : " & Err.Number & vbCrLf & ex.Message + vbCrLf + vbCrLf _
                         + "申し訳ありませんが『宛名くん』はご利用できません。" + vbCrLf + vbCrLf _
                         + "サポート窓口までお問い合わせください。"

                    MessageBox.Show(msg, "重大なエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Case "ClearControls"
                    Dim msg As String
                    msg = "コントロール初期化にてエラーが検出されました。" + vbCrLf + vbCrLf _
                        + "エラー番号 : " & Err.Number & vbCrLf & ex.Message + vbCrLf + vbCrLf _
                        + "申し訳ありませんが『宛名くん』はご利用できません。" + vbCrLf + vbCrLf _
                        + "サポート窓口までお問い合わせください。"

                    MessageBox.Show(msg, "重大なエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Case "AtenaRecent"
                    Dim msg As String
                    msg = "自動保存ファイル処理びてエラーが検出されました。" + vbCrLf + vbCrLf _
                        + "エラー番号 : " & Err.Number & vbCrLf & ex.Message + vbCrLf + vbCrLf _
                        + "申し訳ありませんが『宛名くん』はご利用できません。" + vbCrLf + vbCrLf _
                        + "サポート窓口までお問い合わせください。"

                    MessageBox.Show(msg, "重大なエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Case Else
                    Dim msg As String
                    msg = "画面表示処理においてエラーが検出されました。" + vbCrLf + vbCrLf _
                        + "エラー番号 : " & Err.Number & vbCrLf & ex.Message + vbCrLf + vbCrLf _
                        + "申し訳ありませんが『宛名くん』はご利用できません。" + vbCrLf + vbCrLf _
                        + "サポート窓口までお問い合わせください。"

                    MessageBox.Show(msg, "重大なエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select

            ' Every failed step ends the run: the step name is logged, then exit is requested.
            log.Debug("Abend " & exFuncName & " AtenaKun")
            Application.Exit()
            Exit Sub

        End Try
    End Sub

    Private Sub MainForm_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

    End Sub

    ''' <summary>
    ''' Hooked in MainForm_Load. It only writes the closing debug line.
    ''' </summary>
    Private Sub Application_ApplicationExit(ByVal sender As System.Object, ByVal e As System.EventArgs)
        log.Debug("End AtenaKun")
    End Sub
    ''' <summary>
    ''' Receives keys before the focused control because InitializeForm sets KeyPreview. Each
    ''' function key clicks its button, so a shortcut passes through exactly the same checks and
    ''' prompts as a mouse click.
    ''' </summary>
    Private Sub Mainform_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                btnQuit.PerformClick()

            Case Keys.F3
                btnSetup.PerformClick()

            Case Keys.F5
                btnInput.PerformClick()

            Case Keys.F6
                btnOutput.PerformClick()

            Case Keys.F8
                btnListout.PerformClick()

            Case Keys.F10
                btnMailsend.PerformClick()

            Case Keys.F11
                btnClear.PerformClick()

            Case Keys.F12
                btnPrint.PerformClick()

        End Select

    End Sub

    ''' <summary>
    ''' Saves the list for the next start: columns 1 to 9 of every data row, each field in double
    ''' quotes (a quote inside doubled), in code page 932. Failures are only logged and the form
    ''' still closes. Nothing is saved when the start did not finish.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim FileN As String
        ' Without a completed load, the base path or grid may not be set, so nothing is written
        ' and the existing file is left alone.
        If Not Pv_LoadFlg Then Exit Sub
        Try
            FileN = Pv_FullPath & "\" & WelratorConst.AtenaRecent
            ' The file is removed before the new content is built. If the build then fails, the
            ' Catch only logs and no saved list remains.
            File.Delete(FileN)

            Dim sb As New System.Text.StringBuilder

            Dim cntRow As Integer = 0
            Dim cntCell As Integer = 0
            ' The grid's last row is the empty row for new entries, so data rows run from 0 to
            ' Count - 2. With only that row present, the loop runs zero times and an empty file is
            ' written.
            For cntRow = 0 To dgvMeisai.Rows.Count - 2
                ' Column 0 (the row number) is skipped. The first field has no leading comma and
                ' the last ends the line. For example, cells A and He said "x" become "A","He said
                ' ""x""" on one line.
                For cntCell = 1 To dgvMeisai.Columns.Count - 1
                    Select Case cntCell
                        Case 1
                            '1列目
                            sb.Append("""" + dgvMeisai.Rows(cntRow).Cells(cntCell).Value.ToString.Replace("""", """""") + """")
                        Case dgvMeisai.Columns.Count - 1
                            '終端
                            sb.Append(",""" + dgvMeisai.Rows(cntRow).Cells(cntCell).Value.ToString.Replace("""", """""") + """" & vbCrLf)
                        Case Else
                            '以降
                            sb.Append(",""" + dgvMeisai.Rows(cntRow).Cells(cntCell).Value.ToString.Replace("""", """""") + """")
                    End Select
                Next
            Next

            ' False means overwrite. The code page matches the reader used at load.
            Dim CsvWriter As New StreamWriter(FileN, False, System.Text.Encoding.GetEncoding(932))
            CsvWriter.Write(sb.ToString)
            CsvWriter.Dispose()

        Catch ex As Exception
            ' Closing is never cancelled here: a save failure is only logged.
            log.Error(ex.Message)
            log.Debug("Abend MainForm_FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' Shows a thank-you message, then Close fires FormClosing, which saves the list.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        MessageBox.Show("簡単ラベル印刷『宛名くんPlus』を終了します。" + vbCrLf + vbCrLf + _
                        "　　ご利用ありがとうございました！　", "　ご利用の御礼", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Me.Close()

    End Sub

    ''' <summary>
    ''' With the fallback customer code, the setup dialog is refused and the purchase link is shown;
    ''' otherwise SetupForm opens modally and is disposed afterwards.
    ''' </summary>
    Private Sub btnSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetup.Click

        Try
            ' This is the code InitializeForm assigns when customer information cannot be read.
            If Pv_CustomerCode = "zzzz-zzzz-zzzzz" Then
                ' The link stays visible until ClearControls hides it again, for example on Clear.
                LinkLabel1.Enabled = True
                LinkLabel1.Visible = True

                Dim msg As String = "『宛名くんPlus』無料版をご利用いただきありがとうございます。" + vbCrLf + vbCrLf _
                         + "申し訳ありませんが、無料版ではこの機能はご利用になれません。" + vbCrLf + vbCrLf _
                         + "ぜひとも正規版をご購入いただきますようお願いいたします。" + vbCrLf + vbCrLf _
                         + "※上記「正規版のご購入はこちらから」よりお問い合わせ下さい。" + vbCrLf + vbCrLf _
                         + "　　お問い合わせ電話番号：０１２－３４５－６７８９" + vbCrLf + vbCrLf _
                         + "　　　　　　　　株式会社サンプル商会"

                MessageBox.Show(msg, "お願い", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                ' Disposed right after ShowDialog, because a modal form is not disposed on close.
                Dim setupDlg As New SetupForm
                setupDlg.ShowDialog()
                setupDlg.Dispose()
            End If


        Catch ex As Exception
            ' Any exception here ends the application after the message.
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("Abend AtenaKun on btnSetup_Click")
            Application.Exit()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the input and output buttons. The sender's name picks direction "1" or "2" for
    ''' CsvForm; on a normal return the chosen style, file and title flag are copied into the form's
    ''' fields and the matching import or export runs.
    ''' </summary>
    Private Sub btnInOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInput.Click, btnOutput.Click

        Try
            ' Matching is by control name, so renaming btnInput changes which direction is chosen.
            Dim btnName As String = DirectCast(sender, Button).Name
            Dim csvDlg As New CsvForm
            If btnName = "btnInput" Then
                csvDlg.InOutKbn = "1"
            Else
                csvDlg.InOutKbn = "2"
            End If
            ' CsvForm reports through RetCd: 0 means go on, a negative value means a fault, and
            ' any other value means the user backed out.
            csvDlg.ShowDialog()

            ' A negative code also fails the next test, so the dialog is disposed and the method
            ' returns after the exit request.
            If csvDlg.RetCd < 0 Then
                MessageBox.Show("エラーが発生しましたので『宛名くん』を終了します。", "　申し訳ございません", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Application.Exit()
            End If
            If csvDlg.RetCd <> 0 Then
                csvDlg.Dispose()
                Exit Sub
            End If
            ' A StyleNo that does not parse leaves Pv_SelectNo at 0. That searches for style
            ' "000", and when no row matches, the default column mapping is used.
            Integer.TryParse(csvDlg.StyleNo, Pv_SelectNo)
            Pv_SelectFile = csvDlg.FileName
            Pv_TitleFlg = csvDlg.TitleFlg
            csvDlg.Dispose()

            ' GetGridSet imports from Pv_SelectFile and PutGridGet exports to it.
            If btnName = "btnInput" Then
                '全項目のフラグを取得し組み立て（読み込み時）
                Me.GetGridSet()
            Else
                '全項目のフラグを取得し組み立て（書き込み時）
                Me.PutGridGet()
            End If

            Me.ActiveControl = dgvMeisai
            dgvMeisai.Focus()
            ' Cell (1, 0) exists even with an empty list, because of the row kept for new entries.
            dgvMeisai.CurrentCell = dgvMeisai.Item(1, 0)

        Catch ex As Exception
            log.Error(ex.Message)
            log.Debug("Abend btnInOut_Click")

            ' For these two error numbers the form reports the file as in use and keeps running;
            ' any other error ends the application.
            If Err.Number() = 55 Or Err.Number() = 57 Then
                Dim errMsg As String = "出力ファイルが、別プロセスで使用中です。" + vbCrLf + vbCrLf _
                    + "終了してから再度実行してください。"

                MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Else
                MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Exports the grid to an Excel book built from a template. The fallback customer code is
    ''' refused. Otherwise a save path is chosen, forced to .xls if the user agrees, checked with
    ''' OpenCheck, and passed to MakeAddressBook.
    ''' </summary>
    Private Sub btnListout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListout.Click
        Try
            If Pv_CustomerCode = "zzzz-zzzz-zzzzz" Then
                LinkLabel1.Enabled = True
                LinkLabel1.Visible = True

                Dim msg As String = "『宛名くんPlus』無料版をご利用いただきありがとうございます。" + vbCrLf + vbCrLf _
                         + "申し訳ありませんが、無料版ではこの機能はご利用になれません。" + vbCrLf + vbCrLf _
                         + "ぜひとも正規版をご購入いただきますようお願いいたします。" + vbCrLf + vbCrLf _
                         + "※上記「正規版のご購入はこちらから」よりお問い合わせ下さい。" + vbCrLf + vbCrLf _
                         + "　　お問い合わせ電話番号：０１２－３４５－６７８９" + vbCrLf + vbCrLf _
                         + "　　　　　　　　株式会社サンプル商会"

                MessageBox.Show(msg, "お願い", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                Dim saveFileDialog1 As SaveFileDialog = New SaveFileDialog()
                Dim f As String
                Dim p As String
                Dim mbmsg As String
                Dim mbret As DialogResult

                ' The dialog starts on the desktop with a default name and asks before overwriting
                ' an existing file.
                saveFileDialog1.FileName = WelratorConst.DefaultAddressBookName
                saveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                saveFileDialog1.Filter = "Excel 97-2003 ブック(*.xls)|*.xls"
                saveFileDialog1.FilterIndex = 1
                saveFileDialog1.Title = "出力ファイルを指定してください"
                saveFileDialog1.RestoreDirectory = True
                saveFileDialog1.OverwritePrompt = True
                saveFileDialog1.CheckPathExists = True
                ' Cancel ends the method with nothing written.
                If Not saveFileDialog1.ShowDialog() = DialogResult.OK Then
                    Exit Sub
                End If

                ' Lower-cased, so "LIST.XLS" is accepted unchanged.
                f = Path.GetExtension(saveFileDialog1.FileName).ToLower
                If Not f = ".xls" Then
                    mbmsg = "形式の異なる修飾子が選択されました。" + vbCrLf + "「Excel 97-2003 ブック」形式に変更して処理を続行します。" + vbCrLf + vbCrLf _
                            + "続行する［はい］、中断する［いいえ］"
                    mbret = MessageBox.Show(mbmsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If mbret = DialogResult.Yes Then
                        ' Rebuilt from folder, base name and ".xls". For example, a chosen
                        ' "book.txt" becomes "book.xls" in the same folder.
                        p = System.IO.Path.GetDirectoryName(saveFileDialog1.FileName) & "\"
                        saveFileDialog1.FileName = p & System.IO.Path.GetFileNameWithoutExtension(saveFileDialog1.FileName) & ".xls"
                        ' The dialog's overwrite check covered the name as typed, not the renamed
                        ' one, so the renamed file gets its own prompt.
                        If File.Exists(saveFileDialog1.FileName) Then
                            Dim rst As DialogResult = MessageBox.Show("「" & saveFileDialog1.FileName & "」は既に存在します。" + vbCrLf + "上書きしますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If rst <> DialogResult.Yes Then
                                Exit Sub
                            End If
                        End If
                    Else
                        Exit Sub
                    End If
                End If


                'オープンチェック
                If Not WelratorFunc.OpenCheck(saveFileDialog1.FileName) = 0 Then
                    'エラーメッセージを出して抜ける
                    MessageBox.Show("「" & saveFileDialog1.FileName & "」は使用中ため、処理を中断しました。" & vbCrLf & vbCrLf & "　ファイルを閉じてから再度処理を行ってください。")
                    Exit Sub

                End If

                ' Reached only when OpenCheck returned 0 for the final path.
                Me.MakeAddressBook(saveFileDialog1.FileName)
            End If
        Catch ex As Exception
            ' Any exception, including ones rethrown from MakeAddressBook, ends the application.
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("Abend AtenaKun on btnListout_Click")
            Application.Exit()
        End Try


    End Sub

    ''' <summary>
    ''' Checks row counts and address presence before opening SendMail with the grid and the
    ''' selection choice. Allflg True means only selected rows are used, despite the name.
    ''' </summary>
    Private Sub btnMailsend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMailsend.Click
        Dim Allflg As Boolean
        Dim f As String
        Dim msg As String

        Try

            ' A count of 1 is just the new-entry row, so there is nothing to send.
            If dgvMeisai.RowCount < 2 Then
                MessageBox.Show("送信するデータがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The question is asked only when some row is selected; otherwise every data row is
            ' used.
            If dgvMeisai.Rows.GetRowCount(DataGridViewElementStates.Selected) > 0 Then

                f = "選択した行のみにメールを送信しますか？" + vbCrLf + vbCrLf + "　　選択行のみ［はい］、すべて対象［いいえ］"
                Dim rst As DialogResult = MessageBox.Show(f, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If rst = DialogResult.Yes Then
                    Allflg = True
                Else
                    Allflg = False
                End If
            Else
                Allflg = False
            End If

            ' First limit, applied only with the fallback code: at most 5 selected rows, or at
            ' most 5 data rows, since RowCount includes the new-entry row. Six data rows give
            ' RowCount 7 > 6 and are refused.
            Dim flg As Boolean
            If Allflg Then
                If dgvMeisai.Rows.GetRowCount(DataGridViewElementStates.Selected) > 5 Then
                    flg = False
                Else
                    flg = True
                End If
            Else
                If dgvMeisai.RowCount > 6 Then
                    flg = False
                Else
                    flg = True
                End If
            End If

            ' Both operands are evaluated here, as And does not short-circuit; the block runs only
            ' for the fallback code over its limit.
            If Pv_CustomerCode = "zzzz-zzzz-zzzzz" And (Not flg) Then
                LinkLabel1.Enabled = True
                LinkLabel1.Visible = True

                msg = "『宛名くんPlus』無料版をご利用いただきありがとうございます。" + vbCrLf + vbCrLf _
                         + "申し訳ありませんが、無料版では５宛先までの利用となります。" + vbCrLf + vbCrLf _
                         + "ぜひとも正規版をご購入いただきますようお願いいたします。" + vbCrLf + vbCrLf _
                         + "※上記「正規版のご購入はこちらから」よりお問い合わせ下さい。" + vbCrLf + vbCrLf _
                         + "　　お問い合わせ電話番号：０１２－３４５－６７８９" + vbCrLf + vbCrLf _
                         + "　　　　　　　　株式会社サンプル商会"

                MessageBox.Show(msg, "お願い", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If

            ' Applied for every customer: more than 100 selected rows, or RowCount above 101 (101
            ' data rows plus the new-entry row), is refused.
            If Allflg Then
                If dgvMeisai.Rows.GetRowCount(DataGridViewElementStates.Selected) > 100 Then
                    flg = False
                Else
                    flg = True
                End If
            Else
                If dgvMeisai.RowCount > 101 Then
                    flg = False
                Else
                    flg = True
                End If
            End If

            If Not flg Then
                LinkLabel1.Enabled = True
                LinkLabel1.Visible = True

                Dim msg2 As String = "迷惑メール誤認制約により、宛先は「１００件」までとしてください。"
                MessageBox.Show(msg2, "お願い", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Counts rows in scope with a non-empty address in column 9. The count is only used to
            ' stop when there are none.
            Dim cntTo As Integer = 0
            Dim i As Integer

            For i = 0 To dgvMeisai.Rows.Count - 2
                If Allflg Then
                    If Not dgvMeisai.Rows(i).Selected Then
                        Continue For
                    End If
                End If

                ' A bound empty cell holds DBNull, whose ToString is an empty string, so blank
                ' addresses are skipped instead of failing.
                If Not dgvMeisai.Rows(i).Cells(9).Value.ToString = String.Empty Then
                    cntTo += 1
                End If
            Next

            If cntTo = 0 Then
                MessageBox.Show("選択したデータにメールアドレスが入力されていません。", "　確認メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'メール画面へ
            Dim sendmailDlg As New SendMail(dgvMeisai, Allflg)
            ' SendMail gets the live grid and Allflg, not a copy of the addresses counted above.
            sendmailDlg.ShowDialog()

            ' Only a negative code is acted on; other nonzero codes are ignored.
            If sendmailDlg.RetCd < 0 Then
                MessageBox.Show("エラーが発生しましたので『宛名くん』を終了します。", "　申し訳ございません", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Application.Exit()
            ElseIf sendmailDlg.RetCd <> 0 Then
            End If
            sendmailDlg.Dispose()

        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("Abend AtenaKun on btnMailsend_Click")
            Application.Exit()
        End Try


    End Sub

    ''' <summary>
    ''' Empties the grid and resets the controls, asking first only if there is data to lose.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            ' Count > 1 means at least one data row beside the new-entry row.
            If dgvMeisai.Rows.Count > 1 Then
                Dim rst As DialogResult = MessageBox.Show("入力された内容をクリアしますがよろしいですか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If rst <> DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            ' Rebinds to the designer table and re-enables the buttons, the same as at startup.
            Me.ClearForm()
            'コントロール関連の初期化メソッドを呼び出す
            Me.ClearControls(True)
        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("Abend AtenaKun on btnClear_Click")
            Application.Exit()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the use limit and the field byte lengths, then opens PrintPop with the grid, the
    ''' selection choice and a print flag that the fallback code turns off.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        Dim dtNow As Date = Now
        Dim flg As Boolean
        Dim printFlg As Boolean
        Try
            ' Text comparison of two yyyyMMdd strings; today later than the limit blocks printing.
            If dtNow.ToString("yyyyMMdd") > Pv_UsedLimit Then
                LinkLabel1.Enabled = True
                LinkLabel1.Visible = True

                Dim msg As String = "『宛名くんPlus』お試し版をご利用いただきありがとうございます。" + vbCrLf + vbCrLf _
                         + "申し訳ありませんが、お試し版の有効期限切れとなりました。" + vbCrLf + vbCrLf _
                         + "ぜひとも正規版をご購入いただきますようお願いいたします。" + vbCrLf + vbCrLf _
                         + "※上記「正規版のご購入はこちらから」よりお問い合わせ下さい。" + vbCrLf + vbCrLf _
                         + "　　お問い合わせ電話番号：０１２－３４５－６７８９" + vbCrLf + vbCrLf _
                         + "　　　　　　　　株式会社サンプル商会"

                MessageBox.Show(msg, "お願い", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If

            ' Only the new-entry row is present.
            If dgvMeisai.RowCount < 2 Then
                MessageBox.Show("印刷するデータがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' flg True means print only selected rows; it is passed to PrintPop unchanged.
            If dgvMeisai.Rows.GetRowCount(DataGridViewElementStates.Selected) > 0 Then

                Dim msg As String = "選択した行のみを印刷しますか？" + vbCrLf + vbCrLf + "　　選択行のみ［はい］、すべて対象［いいえ］"
                Dim rst As DialogResult = MessageBox.Show(msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If rst = DialogResult.Yes Then
                    flg = True
                Else
                    flg = False
                End If
            Else
                flg = False
            End If

            Dim cntI As Integer
            Dim cntJ As Integer

            Dim MaxLength As Integer

            Dim strColname As String
            Dim msg2 As String
            Dim rst2 As DialogResult

            ' Every data row and every column except column 0 is checked, whether or not only
            ' selected rows will print.
            For cntI = 0 To dgvMeisai.RowCount - 2
                MaxLength = 0

                For cntJ = 1 To dgvMeisai.Columns.Count - 1
                    If cntJ = 1 Then
                        MaxLength = 120
                    Else
                        MaxLength = 120
                    End If

                    ' Length is measured in Shift-JIS bytes against 120. A full-width character
                    ' takes 2 bytes, so 61 full-width characters (122 bytes) trigger the prompt.
                    ' Yes checks the next cell; No cancels printing.
                    If System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(dgvMeisai.Rows(cntI).Cells(cntJ).Value.ToString()) > MaxLength Then
                        strColname = dgvMeisai.Columns(cntJ).HeaderCell.Value.ToString
                        msg2 = "入力データに既定の項目長を超える項目がありました。（" & cntI + 1 & "行目　" & strColname & "）　続行しますか？" + vbCrLf + vbCrLf _
                             + "　　　　　　　　　　　　続行する［はい］、中断する［いいえ］"

                        rst2 = MessageBox.Show(msg2, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If rst2 = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                Next
            Next

            ' Fallback code passes False. What PrintPop does with it is decided there.
            printFlg = True
            If Pv_CustomerCode = "zzzz-zzzz-zzzzz" Then printFlg = False

            ' PrintPop gets the live grid. Its RetCd is read the same way as SendMail's.
            Dim printpopupDlg As New PrintPop(dgvMeisai, flg, printFlg)
            printpopupDlg.ShowDialog()

            If printpopupDlg.RetCd < 0 Then
                MessageBox.Show("エラーが発生しましたので『宛名くん』を終了します。", "　申し訳ございません", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Application.Exit()
            ElseIf printpopupDlg.RetCd <> 0 Then
            End If
            printpopupDlg.Dispose()


        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("Abend AtenaKun on btnPrint_Click")
            Application.Exit()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens the version dialog, then runs InitializeForm again so the customer fields, title and
    ''' name label are reloaded after it closes.
    ''' </summary>
    Private Sub btnVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVersion.Click
        Try
            Dim v As New VerForm
            v.ProcKbn = "0"
            v.ShowDialog()
            v.Dispose()
            ' An exception from InitializeForm is rethrown and caught below, which ends the
            ' application.
            Me.InitializeForm()

        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("Abend AtenaKun on btnVersion_Click")
            Application.Exit()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Skips read-only cells by sending a Tab, and sets the IME mode by column: off for column 1,
    ''' Hiragana for columns 2 to 8, disabled for any other column.
    ''' </summary>
    Private Sub DataGridView_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMeisai.CellEnter
        Try
            Dim cell As DataGridViewCell
            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            cell = dgv.Item(e.ColumnIndex, e.RowIndex)

            ' No Tab is sent while the current row is selected, for example after a row-header
            ' click, so row selection stays put.
            If Not (dgv.CurrentRow.Selected) AndAlso Not (cell Is Nothing) AndAlso (cell.ReadOnly) Then
                SendKeys.Send("{Tab}")
            End If
            ' The IME mode is set on the grid as a whole, so it follows whichever column was
            ' entered last.
            Select Case e.ColumnIndex
                Case 1
                    dgvMeisai.ImeMode = Windows.Forms.ImeMode.Off
                Case 2, 3, 4, 5, 6, 7, 8
                    dgvMeisai.ImeMode = Windows.Forms.ImeMode.Hiragana
                Case Else
                    dgvMeisai.ImeMode = Windows.Forms.ImeMode.Disable
            End Select
        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("ProgramError AtenaKun on DataGridView_CellEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the row context menu only for a right-click on the header of a selected data row;
    ''' other cells keep their default menu.
    ''' </summary>
    Private Sub DataGridView_CellContextMenuStripNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgvMeisai.CellContextMenuStripNeeded
        Try
            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            ' A negative column index means the row header.
            If (e.ColumnIndex < 0) Then
                '行ヘッダ上のマウスイベントの場合、選択されている行のマウスイベントの場合には
                '行ヘッダ用のContextMenuStripを設定する
                For Each r As DataGridViewRow In dgvMeisai.SelectedRows
                    If r.Index = e.RowIndex AndAlso Not r.IsNewRow Then
                        e.ContextMenuStrip = Me.ContextMenuStrip1
                    End If
                Next r
            End If
        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("ProgramError AtenaKun on DataGridView_CellContextMenuStripNeeded")
        End Try
    End Sub

    ''' <summary>
    ''' Grid shortcuts. With no whole row selected they act on cells directly (copy, cut, paste,
    ''' blank). With rows selected they click the matching context-menu items, so both routes share
    ''' the same code.
    ''' </summary>
    Private Sub DataGridView_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvMeisai.KeyDown
        Try
            ' Ctrl+Home goes to the first editable column of row 0 rather than column 0.
            If e.KeyCode = Keys.Home AndAlso e.Control Then
                dgvMeisai.CurrentCell = dgvMeisai.Item(1, 0)
                e.Handled = True
            End If

            ' Cell mode: no full row selected.
            If dgvMeisai.SelectedRows.Count = 0 Then

                If e.KeyCode = Keys.C AndAlso e.Control Then
                    'コピー
                    System.Windows.Forms.Clipboard.SetDataObject(Me.dgvMeisai.GetClipboardContent())
                    ' The second call replaces the grid's multi-format clipboard data with its
                    ' Unicode text only, so a later paste reads plain tab- and line-separated
                    ' text.
                    System.Windows.Forms.Clipboard.SetDataObject(System.Windows.Forms.Clipboard.GetData(System.Windows.Forms.DataFormats.UnicodeText))
                    Pv_CopyMode = True
                    e.Handled = True
                End If
                If e.KeyCode = Keys.X AndAlso e.Control Then
                    '切り取り
                    System.Windows.Forms.Clipboard.SetDataObject(Me.dgvMeisai.GetClipboardContent())
                    System.Windows.Forms.Clipboard.SetDataObject(System.Windows.Forms.Clipboard.GetData(System.Windows.Forms.DataFormats.UnicodeText))
                    Pv_CopyMode = False
                    e.Handled = True
                End If
                ' Cell paste never adds rows: lines past the last data row are dropped, and items
                ' past the last column are dropped.
                If e.KeyCode = Keys.V AndAlso e.Control Then
                    '現在のセルが設定されていない場合は貼り付け処理を行わない
                    If (dgvMeisai.CurrentCell Is Nothing) Then
                        Return
                    End If

                    '貼り付け処理を行う開始行インデックスを決定
                    Dim rowIndex As Integer = dgvMeisai.CurrentCell.RowIndex

                    'クリップボードから貼り付ける文字列の取得
                    Dim pasteText As String = Clipboard.GetText()

                    '文字列がない場合(コピーされていないなど)は処理を行わない
                    If String.IsNullOrEmpty(pasteText) Then Return

                    '改行を\nに統一して、末尾の余分な改行を取り除いて、
                    '改行で区切って、すべての行を取得
                    pasteText = pasteText.Replace(vbCrLf, vbLf)
                    pasteText = pasteText.Replace(vbCr, vbLf)
                    pasteText = pasteText.TrimEnd(ControlChars.Lf)
                    ' All line endings become LF and trailing ones are trimmed. "a\tb\r\nc\td\r\n"
                    ' becomes two lines, "a\tb" and "c\td", with no empty third line.
                    Dim lines As String() = pasteText.Split(ControlChars.Lf)

                    '選択領域の最大の列インデックス
                    Dim selectMaxColIndex As Integer = 0

                    '選択領域の左上の位置(開始位置)の列インデックス
                    Dim selectMinColIndex As Integer = 9

                    ' The paste starts at the leftmost selected column. The start value 9 is the
                    ' last column index, so with no selected cells the paste begins there.
                    For Each c As DataGridViewCell In dgvMeisai.SelectedCells
                        If selectMinColIndex > c.ColumnIndex Then
                            selectMinColIndex = c.ColumnIndex
                        End If

                        If selectMaxColIndex < c.ColumnIndex Then
                            selectMaxColIndex = c.ColumnIndex
                        End If
                    Next
                    ' Lines go to consecutive rows from the current row. Pasting the two lines
                    ' above at row 2 with leftmost column 3 sets row 2 columns 3 and 4, then row 3
                    ' columns 3 and 4.
                    For Each line As String In lines
                        If rowIndex > dgvMeisai.Rows.Count - 2 Then
                            '行が足りない場合は終了
                            Exit For
                        End If

                        'Tab区切りで分ける
                        Dim items As String() = line.Split(ControlChars.Tab)
                        Dim row As DataGridViewRow = dgvMeisai.Rows(rowIndex)

                        Dim index As Integer = 0
                        ' Tab items fill consecutive columns from the leftmost selected column.
                        For colIndex As Integer = selectMinColIndex To selectMinColIndex + items.Length - 1
                            '列が足りない場合は終了
                            If colIndex > dgvMeisai.ColumnCount - 1 Then
                                Exit For
                            End If

                            row.Cells(colIndex).Value = items(index)

                            index += 1
                        Next

                        rowIndex += 1
                    Next
                    e.Handled = True
                End If
                ' Ctrl+D and Delete both write an empty string into every selected cell, not
                ' DBNull.
                If e.KeyCode = Keys.D AndAlso e.Control Then

                    For Each sc As DataGridViewCell In dgvMeisai.SelectedCells
                        Dim row As DataGridViewRow = dgvMeisai.Rows(sc.RowIndex)
                        row.Cells(sc.ColumnIndex).Value = String.Empty
                    Next

                    e.Handled = True
                End If
                If e.KeyCode = Keys.Delete Then

                    For Each sc As DataGridViewCell In dgvMeisai.SelectedCells
                        Dim row As DataGridViewRow = dgvMeisai.Rows(sc.RowIndex)
                        row.Cells(sc.ColumnIndex).Value = String.Empty
                    Next

                    e.Handled = True
                End If

                ' In cell mode the row-menu shortcuts below must not also run.
                Exit Sub
            End If

            ' Row mode: Ctrl+C copies, Ctrl+X cuts, Ctrl+V pastes rows, Ctrl+Add inserts and
            ' Ctrl+D deletes, each through its context-menu item. Delete is not mapped here, and
            ' ClearControls turns off the grid's own row deletion.
            If e.KeyCode = Keys.C AndAlso e.Control Then
                ToolStripMenuItem1.PerformClick()
                e.Handled = True
            End If
            If e.KeyCode = Keys.X AndAlso e.Control Then
                ToolStripMenuItem0.PerformClick()
                e.Handled = True
            End If
            If e.KeyCode = Keys.V AndAlso e.Control Then
                ToolStripMenuItem2.PerformClick()
                e.Handled = True
            End If
            If e.KeyCode = Keys.Add AndAlso e.Control Then
                ToolStripMenuItem3.PerformClick()
                e.Handled = True
            End If
            If e.KeyCode = Keys.D AndAlso e.Control Then
                ToolStripMenuItem4.PerformClick()
                e.Handled = True
            End If
        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("ProgramError AtenaKun on DataGridView_KeyDown")
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the copy and cut menu items. Both put the selected cells on the clipboard as plain
    ''' text; they differ only in the Pv_CopyMode they record.
    ''' </summary>
    Private Sub DataGridViewRow_Copy(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem0.Click, ToolStripMenuItem1.Click

        Try
            System.Windows.Forms.Clipboard.SetDataObject(Me.dgvMeisai.GetClipboardContent())
            ' Reduces the clipboard to Unicode text, the form DataGridViewRow_Paste expects from
            ' Clipboard.GetText.
            System.Windows.Forms.Clipboard.SetDataObject(System.Windows.Forms.Clipboard.GetData(System.Windows.Forms.DataFormats.UnicodeText))

            ' Late-bound access to the sender's Name; the cut item is recognised by its control
            ' name.
            If sender.name = "ToolStripMenuItem0" Then
                Pv_CopyMode = False
            Else
                Pv_CopyMode = True
            End If

        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("ProgramError AtenaKun on DataGridViewRow_Copy")
        End Try
    End Sub

    ''' <summary>
    ''' Pastes whole rows from the current row on, adding table rows when lines run past the end.
    ''' Columns start at 1 and item 0 is dropped, because a copied whole row begins with its number
    ''' column.
    ''' </summary>
    Private Sub DataGridViewRow_Paste(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        Try
            '現在のセルが設定されていない場合は貼り付け処理を行わない
            If (dgvMeisai.CurrentCell Is Nothing) Then
                Return
            End If

            '貼り付け処理を行う開始行インデックスを決定
            Dim rowIndex As Integer = dgvMeisai.CurrentCell.RowIndex
            ' Fixed before the loop, so every line whose target row lies past the original data
            ' rows adds a row.
            Dim maxIndex As Integer = dgvMeisai.Rows.Count - 2

            'クリップボードから貼り付ける文字列の取得
            Dim pasteText As String = Clipboard.GetText()

            '文字列がない場合(コピーされていないなど)は処理を行わない
            If String.IsNullOrEmpty(pasteText) Then Return

            '改行を\nに統一して、末尾の余分な改行を取り除いて、
            '改行で区切って、すべての行を取得
            pasteText = pasteText.Replace(vbCrLf, vbLf)
            pasteText = pasteText.Replace(vbCr, vbLf)
            pasteText = pasteText.TrimEnd(ControlChars.Lf)
            Dim lines As String() = pasteText.Split(ControlChars.Lf)

            For Each line As String In lines
                ' Pasting on the new-entry row, or running past the end, adds a blank row to
                ' DataTable0, and the grid shows it at rowIndex.
                If rowIndex > maxIndex Then
                    '行が足りない場合は行を追加する
                    DataTable0.Rows.Add(DataTable0.NewRow)
                    For delrow As Integer = dgvMeisai.Rows.Count - 2 To (rowIndex + 1) Step -1
                        '追加した行の分だけ余分な空行を消す
                        dgvMeisai.Rows.RemoveAt(delrow)
                    Next
                End If

                'Tab区切りで分ける
                Dim items As String() = line.Split(ControlChars.Tab)
                Dim row As DataGridViewRow = dgvMeisai.Rows(rowIndex)

                ' Item k goes to column k, and item 0 (the copied row number) is discarded.
                Dim index As Integer = 1
                For colIndex As Integer = 1 To row.Cells.Count - 1
                    ' When column 4 is hidden it is skipped without using an item, so item 4 lands
                    ' in column 5. This lines up with a copy taken while the column was hidden.
                    If Not Pv_J3Flg Then
                        If colIndex = 4 Then Continue For
                    End If

                    '列数が小さくなったとき(コピー元のRowやColが狭いとき)は""をセットする
                    If index > items.Length - 1 Then
                        ' A line with fewer items than columns blanks the remaining columns
                        ' instead of leaving old values there.
                        row.Cells(colIndex).Value = String.Empty
                    Else
                        row.Cells(colIndex).Value = items(index)
                    End If

                    index += 1
                Next

                rowIndex += 1
            Next
        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("ProgramError AtenaKun on DataGridViewRow_Paste")
        End Try
    End Sub

    ''' <summary>
    ''' Inserts as many blank rows as there are selected data rows, all at the smallest selected
    ''' index. Selecting rows 3 and 5 inserts two rows at 3, and the old row 3 moves to 5.
    ''' </summary>
    Private Sub DataGridViewRow_Insert(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Try
            Dim selectMaxIndex As Integer = 0
            Dim selectMinIndex As Integer = 0

            For Each row As DataGridViewRow In dgvMeisai.SelectedRows
                If row.IsNewRow Then Continue For

                selectMaxIndex += 1

                ' The first counted row sets the minimum (selectMaxIndex is then 1); later rows
                ' lower it only when their index is smaller.
                If row.Index < selectMinIndex Or selectMaxIndex = 1 Then
                    selectMinIndex = row.Index
                End If
            Next row

            ' Rows are inserted into DataTable0, and RowsAdded then renumbers column 0.
            For cntI As Integer = 1 To selectMaxIndex
                DataTable0.Rows.InsertAt(DataTable0.NewRow, selectMinIndex)
            Next cntI
        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("ProgramError AtenaKun on DataGridViewRow_Insert")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected data rows after an OK/Cancel confirmation. The new-entry row is never
    ''' removed, and RowsRemoved renumbers the rest.
    ''' </summary>
    Private Sub DataGridViewRow_Delete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Try
            Dim msg As String
            msg = "選択した行を削除してもよろしいですか？" + vbCrLf + vbCrLf + "削除する［はい］、削除しない［キャンセル］"

            ' Cancel is the default button, so pressing Enter does not delete.
            Dim rtn As DialogResult = MessageBox.Show(msg, "確認", _
                MessageBoxButtons.OKCancel, MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button2)

            If (rtn = DialogResult.OK) Then
                ' Each removal fires RowsRemoved, which renumbers every row.
                For Each row As DataGridViewRow In dgvMeisai.SelectedRows
                    If Not row.IsNewRow Then
                        dgvMeisai.Rows.Remove(row)
                    End If
                Next row
            End If
        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("ProgramError AtenaKun on DataGridViewRow_Delete")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a mailto: address list from column 9 of the rows in scope and lets the shell open the
    ''' default mail program. The subject and body are each a single full-width space.
    ''' </summary>
    Private Sub Mailer_Exec(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Dim selectedRows As Boolean
        Try
            Dim mailto As String = String.Empty
            Dim subject As String
            Dim body As String


            ' With only the new-entry row, selectedRows stays False, the loop below runs zero
            ' times, and the no-address message is shown.
            If dgvMeisai.RowCount > 1 Then
                If dgvMeisai.Rows.GetRowCount(DataGridViewElementStates.Selected) > 0 Then
                    Dim f As String = "選択した行のみを宛先に設定しますか？" + vbCrLf + vbCrLf + "　　選択行のみ［はい］、すべて対象［いいえ］"
                    Dim rst As DialogResult = MessageBox.Show(f, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    If rst = DialogResult.Yes Then
                        selectedRows = True
                    Else
                        selectedRows = False
                    End If
                Else
                    selectedRows = False
                End If
            End If

            Dim idx As Integer

            ' Each non-empty address is followed by "; ", so addresses A and B give "A; B; ".
            For idx = 0 To dgvMeisai.Rows.Count - 2
                If selectedRows Then
                    If Not dgvMeisai.Rows(idx).Selected Then
                        Continue For
                    End If
                End If

                If Not dgvMeisai.Rows(idx).Cells(9).Value.ToString = String.Empty Then
                    mailto = mailto + dgvMeisai.Rows(idx).Cells(9).Value.ToString + "; "
                End If
            Next

            If mailto = String.Empty Then
                MessageBox.Show("選択したデータにメールアドレスが入力されていません。", "　確認メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            subject = "　"
            body = "　"
            ' Process.Start on a mailto: string hands it to the system's registered mail handler.
            System.Diagnostics.Process.Start("mailto:" + mailto + "?subject=" + subject + "&body=" + body)

        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("ProgramError AtenaKun on Mailer_Exec")
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites column 0 as 1, 2, 3 … for every data row whenever rows are added, so numbers always
    ''' follow position. Every addition costs a full pass over the grid.
    ''' </summary>
    Private Sub DataGridView_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvMeisai.RowsAdded
        Try
            Dim idx As Integer
            For idx = 0 To dgvMeisai.Rows.Count - 2
                dgvMeisai.Item(0, idx).Value = idx + 1
            Next
        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("ProgramError AtenaKun on DataGridView_RowsAdded")
        End Try
    End Sub

    ''' <summary>
    ''' Same renumbering after removal: deleting row 2 of four leaves rows numbered 1, 2 and 3.
    ''' </summary>
    Private Sub DataGridView_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgvMeisai.RowsRemoved
        Try
            Dim idx As Integer
            For idx = 0 To dgvMeisai.Rows.Count - 2
                dgvMeisai.Item(0, idx).Value = idx + 1
            Next
        Catch ex As Exception
            log.Error(ex.Message)
            MessageBox.Show("エラー番号 : " & Err.Number & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Debug("ProgramError AtenaKun on DataGridView_RowsRemoved")
        End Try
    End Sub

    ''' <summary>
    ''' Marks the link as visited and opens the inquiry page through the shell.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LinkLabel1.LinkVisited = True

        Process.Start("http://www.vendor.example/toiawase.html")
    End Sub

    ''' <summary>
    ''' Sets the title and labels, loads customer information, and picks the name label from the
    ''' customer code. Exceptions are rethrown to the caller, whose Catch reports the step.
    ''' </summary>
    Private Sub InitializeForm()
        Try


            Me.Text = "『宛名くんPlus』(" & WelratorConst.Version & ")"

            'メッセージラベルクリア
            lblErrMsg.Text = ""
            lblGuide.Text = ""
            lblFormTitle.Text = "簡単ラベル印刷『宛名くんPlus』"

            '顧客情報を得る
            If Not WelratorFunc.GetCustomerInfo(Pv_CustomerCode, Pv_CustomerName, Pv_LicenceCount, Pv_UsedLimit) Then
                log.Debug("Error GetCustomerInfo")

                ' Fallback values used whenever GetCustomerInfo returns False. Handlers elsewhere
                ' compare against this exact code.
                Pv_CustomerCode = "zzzz-zzzz-zzzzz"
                Pv_CustomerName = "無料版（一部制限付き）"
                Pv_LicenceCount = 1

                Pv_UsedLimit = "29991231"
            End If

            Pv_Version = WelratorConst.Version

            ' Only three codes produce a label; any other code leaves it blank.
            Select Case Pv_CustomerCode
                Case "zzzz-zzzz-zzzzz"
                    '無料版
                    lblName.Text = "無料版（一部制限付き）"

                ' Mid is 1-based, so characters 1–4, 5–6 and 7–8 of "YYYYMMDD" are shown as
                ' "YYYY/MM/DD".
                Case "9999-9999-99999"
                    '利用期間制限有
                    lblName.Text = Pv_CustomerName & "（期限付き：" & Mid(Pv_UsedLimit, 1, 4) & "/" & Mid(Pv_UsedLimit, 5, 2) & "/" & Mid(Pv_UsedLimit, 7, 2) & "）"

                Case "0000-0000-0000I"
                    lblName.Text = "株式会社サンプル商会　テスト用ライセンス"
                Case Else
                    lblName.Text = ""

            End Select
            ' Lets MainForm_KeyDown see function keys while the grid has focus.
            Me.KeyPreview = True


        Catch ex As Exception
            ' Rethrown unchanged so MainForm_Load or btnVersion_Click can report it.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Removes every data row, then binds the grid to the designer table in DataSet0, replacing any
    ''' table an import or the recent list bound.
    ''' </summary>
    Private Sub ClearForm()
        Try
            If dgvMeisai.Rows.Count > 1 Then
                ' The loop bound is computed once. Count - 1 removals at index 0 leave only the
                ' new-entry row.
                For idx As Integer = 0 To dgvMeisai.Rows.Count - 2
                    dgvMeisai.Rows.RemoveAt(0)
                Next
            End If
            dgvMeisai.ClearSelection()
            ' DataTable0 must follow the binding, because paste and insert add rows through it.
            DataTable0 = DataSet0.Tables(0)
            dgvMeisai.DataSource = DataTable0

        Catch ex As Exception

            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Resets buttons when isInit is True, then hides the purchase link, focuses the first cell,
    ''' and applies the column layout and grid behaviour on every call.
    ''' </summary>
    Private Sub ClearControls(ByVal isInit As Boolean)

        Try

            ' isInit True re-enables the main buttons; btnVersion and btnListout are not touched
            ' here.
            If isInit Then
                btnQuit.Enabled = True
                btnSetup.Enabled = True
                btnInput.Enabled = True
                btnOutput.Enabled = True

                btnClear.Enabled = True
                btnPrint.Enabled = True
                btnMailsend.Enabled = True


                If Pv_DemoFlg Then
                    btnSetup.Visible = False
                Else
                    btnSetup.Visible = True
                End If

            End If


            ' Gating handlers show this link; it is hidden again on every reset.
            LinkLabel1.Enabled = False
            LinkLabel1.Visible = False


            Me.ActiveControl = dgvMeisai
            dgvMeisai.Focus()
            ' Needs the grid to be bound already, which is why ClearForm runs first.
            dgvMeisai.CurrentCell = dgvMeisai.Item(1, 0)

            'Set Column Width
            dgvMeisai.Columns(4).Visible = Pv_J3Flg

            ' With column 4 shown, six columns of 175 take 1050; with it hidden, five visible
            ' columns of 190 take 950.
            Dim colWidth As Integer = 190
            If Pv_J3Flg Then colWidth = 175

            For cnt As Integer = 2 To 7
                dgvMeisai.Columns(cnt).Width = colWidth
            Next

            ' The grid's own row deletion is off, so rows are deleted only through the confirmed
            ' context-menu item.
            dgvMeisai.AllowUserToDeleteRows = False
            ' Copied text carries no header line, so a pasted first line is data and not column
            ' titles.
            dgvMeisai.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText


        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 項目設定によるデータの入力処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetGridSet()

        ' "WAIT" disables the form with a wait cursor; the Finally passes "END", which re-enables
        ' it even when an exception is rethrown.
        Me.ProcessControl("WAIT")
        Try
            '全項目のフラグを取得し組み立て
            Dim AddFlg As Boolean = False

            Dim i As Integer = 0

            Pv_GridEventFlg = True

            ' With existing data the user picks append or replace. No removes the rows now; Yes
            ' sets AddFlg, so the loader copies the current rows ahead of the new ones.
            If dgvMeisai.Rows.Count > 1 Then
                Dim msg As String
                Dim rst As DialogResult
                msg = "現在の宛名データに追加しますか？" + vbCrLf + vbCrLf _
                      + "追加する［はい］、クリアする［いいえ］"

                rst = MessageBox.Show(msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If rst = DialogResult.No Then
                    '現在のグリッドをクリア
                    If dgvMeisai.Rows.Count > 1 Then
                        For i = 0 To dgvMeisai.Rows.Count - 2
                            dgvMeisai.Rows.RemoveAt(0)
                        Next i
                    End If

                Else
                    AddFlg = True
                End If
            End If

            Dim sSet As String
            ' A missing style file ends the application rather than only this import.
            sSet = Pv_FullPath & "\" & WelratorConst.AtenaStyleXml
            If Not File.Exists(sSet) Then

                Dim msg As String

                msg = "『宛名くん』の様式設定ファイル「" & sSet & "」が見つかりませんでした。" + vbCrLf + vbCrLf _
                    + "申し訳ありませんが『宛名くん』はご利用できません。"

                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                log.Debug("Abend GetGridSet")
                Application.Exit()
                Exit Sub
            End If

            Dim dsSs As DataSet = New DataSet
            dsSs.ReadXml(sSet)
            Dim dtSS As DataTable = dsSs.Tables("Style_Sheet")

            ' A style table without an Item9 column gets one, so the lookup below does not fail.
            ' Its DBNull value reads as "", TryParse fails, and column 9 is left unmapped (0).
            If Not dtSS.Columns.Contains("Item9") Then
                dtSS.Columns.Add("Item9", GetType(String))
            End If

            ' The check runs after Item9 is added, so files lacking only that column pass it.
            If Not WelratorFunc.XmlCheck(dtSS, WelratorConst.AtenaStyleXml) Then
                Dim msg As String
                msg = "『宛名くん』の様式設定ファイル「" & sSet & "」の形式に誤りがあります。" + vbCrLf + vbCrLf _
                        + "『宛名くん』を終了します、上記ファイルを削除してやり直してください。"

                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                log.Debug("Abend XmlCheck AtenaStyleXml")
                Application.Exit()
                Exit Sub
            End If

            ' Style numbers are matched as three-digit text: Pv_SelectNo 7 selects No = '007'.
            ' Only the first matching row is used.
            Dim retArray As DataRow() = dtSS.Select("No = '" & Pv_SelectNo.ToString.PadLeft(3, "0"c) & "'")

            ' Index is the grid column, value is the 1-based field position in the input; 0 means
            ' "not imported". The array has ATENA_PART + 1 entries.
            Dim iChk(necItemCount.ATENA_PART) As Integer

            ' Without a matching style, column k reads field k + 1, so a file whose first field is
            ' a row number reads straight back.
            If retArray.Length() = 0 Then
                For i = 0 To necItemCount.ATENA_PART
                    iChk(i) = i + 1
                Next
            Else
                ' A blank or non-numeric entry leaves the position 0, and that column is imported
                ' empty.
                Integer.TryParse(retArray(0)("Item0").ToString, iChk(0))
                Integer.TryParse(retArray(0)("Item1").ToString, iChk(1))
                Integer.TryParse(retArray(0)("Item2").ToString, iChk(2))
                Integer.TryParse(retArray(0)("Item3").ToString, iChk(3))
                Integer.TryParse(retArray(0)("Item4").ToString, iChk(4))
                Integer.TryParse(retArray(0)("Item5").ToString, iChk(5))
                Integer.TryParse(retArray(0)("Item6").ToString, iChk(6))
                Integer.TryParse(retArray(0)("Item7").ToString, iChk(7))
                Integer.TryParse(retArray(0)("Item8").ToString, iChk(8))
                Integer.TryParse(retArray(0)("Item9").ToString, iChk(9))

            End If


            Dim MaxItemNo As Integer
            MaxItemNo = necItemCount.ATENA_PART

            ' MaxItemNo is the highest position in use, never below ATENA_PART. For example, if a
            ' style reads up to field 12, CSV lines with fewer than 12 fields trigger the
            ' short-line prompt.
            For i = 0 To necItemCount.ATENA_PART
                If iChk(i) > MaxItemNo Then
                    MaxItemNo = iChk(i)
                End If
            Next


            ' A missing input file only cancels this import; the application keeps running.
            If Not File.Exists(Pv_SelectFile) Then

                Dim msg As String
                msg = "入力ファイル「" & Pv_SelectFile & "」が見つかりませんでした。" + vbCrLf + vbCrLf _
                        + "指定した入力ファイルをご確認ください。"

                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Exit Sub
            End If

            Dim inExt As String

            ' The extension is lower-cased first, so ".CSV" and ".XLSX" are accepted.
            inExt = Path.GetExtension(Pv_SelectFile).ToLower

            If inExt = ".xls" Or inExt = ".xlsx" Then
                Me.xlsGridSet(iChk, MaxItemNo, AddFlg)

            ElseIf inExt = ".csv" Then
                Me.CsvGridSet(iChk, MaxItemNo, AddFlg)

            Else
                Dim msg As String
                msg = "入力ファイル「" & Pv_SelectFile & "」は取込可能な形式ではありません。" + vbCrLf + vbCrLf _
                    + "指定した入力ファイルをご確認ください。"

                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If


        Catch ex As Exception

            Throw
        Finally
            ' Reset here even when a loader returned early or threw.
            Pv_GridEventFlg = False
            Me.ProcessControl("END")
        End Try

    End Sub


    ''' <summary>
    ''' Reads the whole CSV, then builds a new table from optional existing rows plus the mapped
    ''' fields of each line, and binds it. Byte-length problems are reported once afterwards, naming
    ''' the first offending row.
    ''' </summary>
    Private Sub CsvGridSet(ByVal cItemNo() As Integer, ByVal cMaxItemNo As Integer, ByVal AddFlg As Boolean)

        Try
            Dim i As Integer = 0
            Dim cS As Integer = 0
            Pv_GridEventFlg = True

            Dim DrNew As DataRow

            ' All records are read into memory before any mapping, so the file is closed before
            ' prompts appear.
            Dim line As New ArrayList

            'Load_CSVファイル
            Dim parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(Pv_SelectFile, System.Text.Encoding.GetEncoding(932))
            ' 区切り文字はコンマ
            parser.TextFieldType = FileIO.FieldType.Delimited
            parser.Delimiters = New String() {","}
            parser.HasFieldsEnclosedInQuotes = True
            parser.TrimWhiteSpace = True

            ' The Finally closes the file even if a malformed record makes ReadFields throw.
            Try
                While Not parser.EndOfData
                    ' 行を読み込む
                    Dim Row As String() = parser.ReadFields()
                    line.Add(Row)

                End While
            Finally
                ' 開放
                parser.Close()
            End Try

            'ファイル←→gridのマッピング
            '画面表示
            Dim DtGridSet As DataTable = New DataTable
            DtGridSet.Columns.Add("番号", GetType(String))
            DtGridSet.Columns.Add("郵便番号", GetType(String))
            DtGridSet.Columns.Add("住所１", GetType(String))
            DtGridSet.Columns.Add("住所２", GetType(String))
            DtGridSet.Columns.Add("住所３", GetType(String))
            DtGridSet.Columns.Add("宛名１", GetType(String))
            DtGridSet.Columns.Add("宛名２", GetType(String))
            DtGridSet.Columns.Add("宛名３", GetType(String))
            DtGridSet.Columns.Add("備考", GetType(String))
            DtGridSet.Columns.Add("メールアドレス", GetType(String))

            ' Existing rows are copied as text for every grid column, including their current row
            ' numbers.
            If AddFlg Then
                If dgvMeisai.Rows.Count > 1 Then
                    For i = 0 To dgvMeisai.Rows.Count - 2
                        DrNew = DtGridSet.NewRow
                        For cS = 0 To dgvMeisai.Columns.Count - 1
                            DrNew(cS) = dgvMeisai.Rows(i).Cells(cS).Value.ToString
                        Next
                        DtGridSet.Rows.Add(DrNew)
                    Next
                End If
            End If

            '最後に追加
            If dgvMeisai.Rows.Count > 1 Then
                ' The grid is emptied before rebinding; existing data survives only in the copy
                ' made above.
                For i = 0 To dgvMeisai.Rows.Count - 2
                    dgvMeisai.Rows.RemoveAt(0)
                Next i
            End If


            ' Ensures the short-line question is asked at most once per import.
            Dim FAddFlg As Boolean = False

            Dim errcnt As Integer = 0
            ' Imported rows are numbered from 1, separately from any copied rows.
            i = 0
            Dim cntRow As Integer = 0


            For Each rowData As String() In line
                cntRow += 1

                ' With the title flag set, only the first record is skipped.
                If cntRow = 1 Then
                    If Pv_TitleFlg Then
                        Continue For
                    End If
                End If

                ' A line shorter than the highest mapped position prompts once. No stops reading,
                ' but rows already mapped are still bound and shown.
                If rowData.Length < cMaxItemNo Then

                    If Not FAddFlg Then

                        Dim msg As String = "入力ファイル確認（様式の項目数より、入力ファイルの項目数が少ない）　続行しますか？" + vbCrLf + vbCrLf _
                                    + "　　　　　　　　　　　　続行する［はい］、中断する［いいえ］"
                        Dim rst As DialogResult = MessageBox.Show(msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If rst = DialogResult.No Then
                            Exit For

                        End If
                        FAddFlg = True
                    End If

                End If

                Dim Dr As DataRow
                Dr = DtGridSet.NewRow

                '現在の抽出件数を保持
                i += 1

                Dr(0) = i

                ' Position p reads rowData(p - 1). A position past the line's length or equal to 0
                ' gives "". For example, position 4 reads the fourth field, rowData(3).
                For cI As Integer = 1 To necItemCount.ATENA_PART
                    If cItemNo(cI) > rowData.Length Then
                        Dr(cI) = ""

                    ElseIf cItemNo(cI) = 0 Then
                        Dr(cI) = ""
                    Else
                        '文字数チェック開始
                        If cI = 1 Then
                            ' Limit of 60 Shift-JIS bytes: 31 full-width characters (62 bytes)
                            ' exceed it. Only the first offending imported row number is kept.
                            If Encoding.GetEncoding("shift-jis").GetByteCount(rowData(cItemNo(cI) - 1)) > 60 Then
                                If errcnt = 0 Then
                                    errcnt = i
                                End If
                            End If
                        Else
                            If Encoding.GetEncoding("shift-jis").GetByteCount(rowData(cItemNo(cI) - 1)) > 60 Then
                                If errcnt = 0 Then
                                    errcnt = i
                                End If
                            End If
                        End If
                        ' Over-long values are still stored in full; they are only reported.
                        Dr(cI) = rowData(cItemNo(cI) - 1)

                    End If

                Next
                DtGridSet.Rows.Add(Dr)
            Next
            '全件表示
            DataTable0 = DtGridSet
            ' The new table replaces the binding, and DataTable0 follows it for paste and insert.
            dgvMeisai.DataSource = DataTable0

            ' 縦と横にスクロールバーが必要な時に表示する
            Me.dgvMeisai.ScrollBars = ScrollBars.Both

            Me.dgvMeisai.ClearSelection()

            ' The reported number counts imported rows from 1, excluding a skipped title line.
            If errcnt > 0 Then
                Dim msg As String
                msg = "取り込んだデータに既定の項目長を超える項目がありました。（" & errcnt & "行目）"

                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If

        Catch ex As Exception
            Throw
        Finally
            Pv_GridEventFlg = False
        End Try

    End Sub

    ''' <summary>
    ''' エクセルファイルの読み込みを行う。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub xlsGridSet(ByVal cItemNo() As Integer, ByVal cMaxItemNo As Integer, ByVal AddFlg As Boolean)


        Try

            Dim i As Integer = 0
            Dim cS As Integer = 0
            Pv_GridEventFlg = True

            Dim errMsg As String
            Dim errStr As String

            Dim C As Integer

            ' Column positions above 250 are rejected before Excel is started.
            For i = 1 To necItemCount.ATENA_PART

                If cItemNo(i) > 250 Then
                    errMsg = "規定値を超えるカラム位置の指定がありました。「" & cItemNo(i) & "」"
                    errMsg = errMsg + vbCrLf + vbNewLine _
                    + "設定ファイルを見直してください。"

                    MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Next

            'ファイル←→gridのマッピング
            '画面表示
            Dim DtGridSet As DataTable = New DataTable
            DtGridSet.Columns.Add("番号", GetType(String))
            DtGridSet.Columns.Add("郵便番号", GetType(String))
            DtGridSet.Columns.Add("住所１", GetType(String))
            DtGridSet.Columns.Add("住所２", GetType(String))
            DtGridSet.Columns.Add("住所３", GetType(String))
            DtGridSet.Columns.Add("宛名１", GetType(String))
            DtGridSet.Columns.Add("宛名２", GetType(String))
            DtGridSet.Columns.Add("宛名３", GetType(String))
            DtGridSet.Columns.Add("備考", GetType(String))
            DtGridSet.Columns.Add("メールアドレス", GetType(String))

            Dim Dr As DataRow

            ' Same append copy as in CsvGridSet, made before the grid is emptied.
            If AddFlg Then
                If dgvMeisai.Rows.Count > 1 Then
                    For i = 0 To dgvMeisai.Rows.Count - 2
                        Dr = DtGridSet.NewRow
                        For C = 0 To dgvMeisai.Columns.Count - 1
                            Dr(C) = dgvMeisai.Rows(i).Cells(C).Value.ToString
                        Next
                        DtGridSet.Rows.Add(Dr)
                    Next
                End If
            End If

            '最後に追加
            If dgvMeisai.Rows.Count > 1 Then
                For i = 0 To dgvMeisai.Rows.Count - 2
                    dgvMeisai.Rows.RemoveAt(0)
                Next i
            End If

            Dim WS As Object

            Dim ErrCount As Integer = 0

            ' Excel is driven through late-bound COM. Each object taken from it is released in its
            ' own nested Finally, innermost first, so the worksheet, workbook, collection and
            ' application are let go even when reading fails.
            Dim xlApp As Object = _
                CreateObject("Excel.Application")
            Dim xlBooks As Object
            Dim xlBook As Object
            Dim xlSheetName As Object

            Try
                xlBooks = xlApp.Workbooks
                Try
                    xlBook = xlBooks.Open(Pv_SelectFile)

                    '入力ファイルの一つ目のシート名
                    xlSheetName = xlBook.Sheets.Item(1).Name

                    Try
                        Dim sheetCount As Integer = xlBook.Worksheets.Count
                        ' Only the first sheet is read; with more than one, the user confirms
                        ' before continuing.
                        If sheetCount > 1 Then
                            Dim msg As String
                            msg = "複数のシートが存在しますが、一つ目の「" & xlSheetName & "」を選択します。" + vbCrLf + vbCrLf _
                                + "続行する［はい］、中断する［いいえ］"

                            Dim rst As DialogResult = MessageBox.Show(msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If rst = DialogResult.No Then
                                ' Leaving here still runs every Finally below, so the book is
                                ' closed and Excel quits.
                                Exit Sub
                            End If

                        End If

                        WS = xlBook.Worksheets(xlSheetName)

                        Try
                            i = 0
                            ' Reading starts at sheet row 1. The loop ends at the first row whose
                            ' address-1 cell (column position cItemNo(2)) is blank after Trim, or
                            ' after row L_S01_MEISAIS, so a blank address cell mid-sheet ends the
                            ' import.
                            cS = 1

                            '住所１が無くなったら終了
                            Do Until Trim(WS.Cells(cS, cItemNo(2)).Value) = "" Or cS > WelratorConst.ExcelSheet.L_S01_MEISAIS

                                'タイトル行は読み飛ばす
                                If cS = 1 Then
                                    ' The row counter is advanced before Continue Do, otherwise
                                    ' row 1 would be tested forever.
                                    If Pv_TitleFlg Then
                                        cS = cS + 1

                                        Continue Do

                                    End If
                                End If

                                Dr = DtGridSet.NewRow
                                i = i + 1
                                Dr(0) = i
                                For cI As Integer = 1 To necItemCount.ATENA_PART
                                    If cItemNo(cI) = 0 Then
                                        Dr(cI) = ""
                                    Else
                                        ' The cell value is stored as the column's String, so a
                                        ' numeric cell arrives as its text form.
                                        Dr(cI) = WS.Cells(cS, cItemNo(cI)).Value
                                        If Not Dr(cI).ToString = String.Empty Then


                                            If cI = 1 Then
                                                ' Same 60-byte Shift-JIS limit as the CSV path, but
                                                ' checked only for non-empty values.
                                                If Encoding.GetEncoding("shift-jis").GetByteCount(Dr(cI)) > 60 Then
                                                    If ErrCount = 0 Then
                                                        ErrCount = i
                                                    End If
                                                End If
                                            Else
                                                If Encoding.GetEncoding("shift-jis").GetByteCount(Dr(cI)) > 60 Then
                                                    If ErrCount = 0 Then
                                                        ErrCount = i
                                                    End If
                                                End If
                                            End If

                                        End If
                                    End If

                                Next

                                DtGridSet.Rows.Add(Dr)

                                cS = cS + 1

                            Loop

                        Finally
                            ' The worksheet reference is released first, before the workbook is
                            ' closed.
                            If Not WS Is Nothing Then
                                If System.Runtime.InteropServices.Marshal.IsComObject(WS) Then System.Runtime.InteropServices.Marshal. _
                                    ReleaseComObject(WS)
                                WS = Nothing
                            End If
                        End Try

                    Finally
                        If Not xlBook Is Nothing Then
                            Try
                                ' The workbook is opened only for reading, so it is closed without
                                ' saving.
                                xlBook.Close()
                            Finally
                                If System.Runtime.InteropServices.Marshal.IsComObject(xlBook) Then System.Runtime.InteropServices.Marshal. _
                                    ReleaseComObject(xlBook)
                                xlBook = Nothing

                            End Try
                        End If
                    End Try

                Finally
                    If Not xlBooks Is Nothing Then
                        If System.Runtime.InteropServices.Marshal.IsComObject(xlBooks) Then System.Runtime.InteropServices.Marshal. _
                            ReleaseComObject(xlBooks)
                        xlBooks = Nothing
                    End If
                End Try

            Finally
                If Not xlApp Is Nothing Then
                    Try
                        ' Alerts are turned off so Quit does not stop on a prompt from Excel.
                        xlApp.DisplayAlerts = False
                        xlApp.Quit()
                    Finally
                        If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal. _
                            ReleaseComObject(xlApp)
                        xlApp = Nothing
                    End Try
                End If
            End Try

            '全件表示
            DataTable0 = DtGridSet
            ' Bound only after Excel has been released.
            dgvMeisai.DataSource = DataTable0

            ' 縦と横にスクロールバーが必要な時に表示する
            Me.dgvMeisai.ScrollBars = ScrollBars.Both


            Me.dgvMeisai.ClearSelection()

            If ErrCount > 0 Then
                errStr = "取り込んだデータに既定の項目長を超える項目がありました。（" & ErrCount & "行目）"
                MessageBox.Show(errStr, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If


        Catch ex As Exception
            Throw
        Finally
            Pv_GridEventFlg = False
        End Try

    End Sub

    ''' <summary>
    ''' Writes the grid to Pv_SelectFile as quoted CSV. Each grid column is placed at the field
    ''' position given by the chosen style, with an optional title line built from the column
    ''' headers.
    ''' </summary>
    Private Sub PutGridGet()

        Me.ProcessControl("WAIT")
        Try
            Dim SSet As String

            Pv_GridEventFlg = True

            Dim i As Integer
            Dim cS As Integer

            Dim DStr As String
            Dim iWrt As Integer
            DStr = System.IO.Path.GetDirectoryName(Pv_SelectFile)

            ' The target folder must already exist; nothing is created.
            If Not Directory.Exists(DStr) Then
                Dim msg As String
                msg = "指定したディレクトリが存在しません。"
                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Only the new-entry row means nothing to write.
            If dgvMeisai.Rows.Count <= 1 Then
                Dim msg As String
                msg = "宛名の入力が１行もされていません。"
                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Style lookup is the same as in GetGridSet, including the Item9 patch and the
            ' XmlCheck exit.
            SSet = Pv_FullPath & "\" & WelratorConst.AtenaStyleXml
            If Not File.Exists(SSet) Then

                Dim msg As String

                msg = "『宛名くん』の様式設定ファイル「" & SSet & "」が見つかりませんでした。" + vbCrLf + vbCrLf _
                    + "申し訳ありませんが『宛名くん』はご利用できません。"

                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                log.Debug("Abend PutGridGet")
                Application.Exit()
                Exit Sub
            End If

            Dim dSs As DataSet = New DataSet
            dSs.ReadXml(SSet)
            Dim dtSs As DataTable = dSs.Tables("Style_Sheet")
            If Not dtSs.Columns.Contains("Item9") Then
                dtSs.Columns.Add("Item9", GetType(String))
            End If

            If Not WelratorFunc.XmlCheck(dtSs, WelratorConst.AtenaStyleXml) Then
                Dim msg As String
                msg = "『宛名くん』の様式設定ファイル「" & SSet & "」の形式に誤りがあります。" + vbCrLf + vbCrLf _
                        + "『宛名くん』を終了します、上記ファイルを削除してやり直してください。"

                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                log.Debug("Abend XmlCheck AtenaStyleXml")
                Application.Exit()
                Exit Sub
            End If

            ' Three-digit text match on No, as in GetGridSet.
            Dim rtn As DataRow() = dtSs.Select("No = '" & Pv_SelectNo.ToString.PadLeft(3, "0"c) & "'")

            Dim ItemCount As Integer = necItemCount.ATENA_PART
            Dim iChk(necItemCount.ATENA_PART) As Integer
            ' The default mapping writes grid column i to field i + 1, the No column first, as
            ' GetGridSet reads the standard order back.
            If rtn.Length() = 0 Then
                For i = 0 To ItemCount
                    iChk(i) = i + 1
                Next

            Else
                '全項目のフラグを取得し組み立て(分割)
                Integer.TryParse(rtn(0)("Item0").ToString, iChk(0))
                Integer.TryParse(rtn(0)("Item1").ToString, iChk(1))
                Integer.TryParse(rtn(0)("Item2").ToString, iChk(2))
                Integer.TryParse(rtn(0)("Item3").ToString, iChk(3))
                Integer.TryParse(rtn(0)("Item4").ToString, iChk(4))
                Integer.TryParse(rtn(0)("Item5").ToString, iChk(5))
                Integer.TryParse(rtn(0)("Item6").ToString, iChk(6))
                Integer.TryParse(rtn(0)("Item7").ToString, iChk(7))
                Integer.TryParse(rtn(0)("Item8").ToString, iChk(8))
                Integer.TryParse(rtn(0)("Item9").ToString, iChk(9))

            End If


            ' Starts at 0 here, so the output has exactly as many fields as the highest mapped
            ' position.
            Dim MaxItemNo As Integer = 0
            For i = 0 To ItemCount
                If iChk(i) > MaxItemNo Then
                    MaxItemNo = iChk(i)
                End If
            Next

            Dim sbEx As System.Text.StringBuilder = New System.Text.StringBuilder

            ' Index 0 is never written out, so a column mapped to position 0 is dropped from the
            ' file.
            Dim sourceData(MaxItemNo) As String

            For i = 0 To MaxItemNo
                sourceData(i) = String.Empty
            Next

            ' Header texts fill the same positions as the data and are written without quote
            ' doubling.
            If Pv_TitleFlg Then
                For cS = 0 To dgvMeisai.Columns.Count - 1
                    sourceData(iChk(cS)) = dgvMeisai.Columns(cS).HeaderText.ToString()
                Next
                For i = 1 To MaxItemNo
                    ' CSV保存文字列変換

                    Select Case i
                        Case 1
                            '1列目
                            sbEx.Append("""" + sourceData(i) + """")
                        Case MaxItemNo
                            '終端
                            sbEx.Append(",""" + sourceData(i) + """" & vbCrLf)
                        Case Else
                            '以降
                            sbEx.Append(",""" + sourceData(i) + """")
                    End Select
                Next
            End If


            Dim cntRow As Integer

            ' One line per data row; the buffer is cleared first so unmapped positions come out as
            ' "".
            For iWrt = 0 To dgvMeisai.Rows.Count - 2
                For cntRow = 0 To MaxItemNo
                    sourceData(cntRow) = String.Empty
                Next

                ' Quotes are doubled before placement. If two columns share a position, the later
                ' column wins. With MaxItemNo 3 and columns mapped only to 1 and 3, a row is
                ' written as "A","","B".
                For cS = 0 To dgvMeisai.Columns.Count - 1
                    sourceData(iChk(cS)) = dgvMeisai.Rows(iWrt).Cells(cS).Value.ToString().Replace("""", """""")
                Next

                'WriteStream
                For i = 1 To MaxItemNo
                    ' CSV保存文字列変換

                    Select Case i
                        Case 1
                            '1列目
                            sbEx.Append("""" + sourceData(i) + """")
                        Case MaxItemNo
                            '終端
                            sbEx.Append(",""" + sourceData(i) + """" & vbCrLf)
                        Case Else
                            '以降
                            sbEx.Append(",""" + sourceData(i) + """")
                    End Select
                Next

            Next


            ' The file is overwritten in code page 932, the same encoding the CSV import reads.
            Dim csvWriter As New StreamWriter(Pv_SelectFile, False, System.Text.Encoding.GetEncoding(932))
            csvWriter.Write(sbEx.ToString)

            csvWriter.Dispose()

            MessageBox.Show("宛名データの出力が完了しました。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)




        Catch ex As Exception
            Throw
        Finally
            Pv_GridEventFlg = False
            Me.ProcessControl("END")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the template book to the chosen path, writes one sheet row per grid row, saves, and
    ''' leaves Excel open showing the result. Excel is closed and released only when that does not
    ''' succeed.
    ''' </summary>
    Private Sub MakeAddressBook(ByVal filename As String)

        Me.ProcessControl("WAIT")
        Dim openflg As Boolean = False


        Try
            Pv_GridEventFlg = True

            ' Checked before any file is copied, so an empty list leaves the target untouched.
            If dgvMeisai.Rows.Count <= 1 Then
                Dim msg As String
                msg = "宛名の入力が１行もされていません。"
                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim i As Integer = 0

            'SHEET_LabelBook
            Dim startRow As Integer = 0
            ' The template is copied over the target first, so the rows are written into a fresh
            ' copy.
            FileCopy(Pv_FullPath & "\" & WelratorConst.AddressBook, filename)

            Dim xlApp As Object = _
                CreateObject("Excel.Application")
            Dim xlBooks As Object
            Dim xlBook As Object
            Dim xlSheet As Object

            Try
                xlBooks = xlApp.Workbooks
                Try
                    xlBook = xlBooks.Open(filename)

                    Try
                        ' Workbook event code is kept from running during the row inserts and
                        ' writes, and is switched back on before saving.
                        xlApp.EnableEvents = False
                        xlSheet = xlBook.Worksheets(WelratorConst.ExcelSheet.L_SHEET01)

                        Try
                            startRow = WelratorConst.ExcelSheet.L_S01_MEISAIP

                            ' Each pass copies sheet row startRow + i and inserts the copy at that
                            ' same row, pushing the template row down by one, so the new row keeps
                            ' the template's formatting. With startRow = p, grid row 0 lands on
                            ' sheet row p, row 1 on p + 1, and so on, always above the moving
                            ' template row.
                            For i = 0 To dgvMeisai.RowCount - 2
                                '行コピー
                                xlSheet.Range(CStr(i + startRow) & ":" & CStr(i + startRow)).Copy
                                xlSheet.Range(CStr(i + startRow) & ":" & CStr(i + startRow)).Insert()

                                ' Cell addresses join a column constant with the row number. Row 0
                                ' of the grid goes to row L_S01_MEISAIP.
                                xlSheet.Range(WelratorConst.ExcelSheet.L_S01_NO + CStr(i + startRow)).Value = dgvMeisai.Item(0, i).Value.ToString
                                ' The leading apostrophe makes Excel keep the value as text, so
                                ' leading zeros and number-like strings are not converted.
                                xlSheet.Range(WelratorConst.ExcelSheet.L_S01_YUBIN + CStr(i + startRow)).Value = "'" & dgvMeisai.Item(1, i).Value.ToString
                                xlSheet.Range(WelratorConst.ExcelSheet.L_S01_ADDR1 + CStr(i + startRow)).Value = "'" & dgvMeisai.Item(2, i).Value.ToString
                                xlSheet.Range(WelratorConst.ExcelSheet.L_S01_ADDR2 + CStr(i + startRow)).Value = "'" & dgvMeisai.Item(3, i).Value.ToString
                                xlSheet.Range(WelratorConst.ExcelSheet.L_S01_ADDR3 + CStr(i + startRow)).Value = "'" & dgvMeisai.Item(4, i).Value.ToString
                                xlSheet.Range(WelratorConst.ExcelSheet.L_S01_ATENA1 + CStr(i + startRow)).Value = "'" & dgvMeisai.Item(5, i).Value.ToString
                                xlSheet.Range(WelratorConst.ExcelSheet.L_S01_ATENA2 + CStr(i + startRow)).Value = "'" & dgvMeisai.Item(6, i).Value.ToString
                                xlSheet.Range(WelratorConst.ExcelSheet.L_S01_ATENA3 + CStr(i + startRow)).Value = "'" & dgvMeisai.Item(7, i).Value.ToString
                                xlSheet.Range(WelratorConst.ExcelSheet.L_S01_BIKOU + CStr(i + startRow)).Value = "'" & dgvMeisai.Item(8, i).Value.ToString
                                xlSheet.Range(WelratorConst.ExcelSheet.L_S01_MAIL + CStr(i + startRow)).Value = "'" & dgvMeisai.Item(9, i).Value.ToString

                            Next

                            ' The right page header gets today's date followed by a creation mark.
                            xlSheet.PageSetup.RightHeader = Date.Today.ToString("yyyy/MM/dd") & "　作成"

                            xlApp.EnableEvents = True

                            ' Alerts are off so SaveAs over the copied file does not ask to
                            ' replace it.
                            xlApp.DisplayAlerts = False
                            xlBook.SaveAs(filename)
                            ' openflg True tells the Finally blocks to leave the book, the
                            ' collection and Excel itself open for the user; only the sheet
                            ' reference is released.
                            xlApp.Visible = True
                            openflg = True


                        Finally

                            ' The sheet reference is released on every path, success included.
                            If Not xlSheet Is Nothing Then
                                If System.Runtime.InteropServices.Marshal.IsComObject(xlSheet) Then System.Runtime.InteropServices.Marshal. _
                                    ReleaseComObject(xlSheet)
                                xlSheet = Nothing

                            End If
                        End Try
                    Finally
                        ' Closing and quitting happen only when the book was not handed over to
                        ' the user.
                        If openflg = False Then
                            If Not xlBook Is Nothing Then
                                Try
                                    xlBook.Close()
                                Finally
                                    If System.Runtime.InteropServices.Marshal.IsComObject(xlBook) Then System.Runtime.InteropServices.Marshal. _
                                        ReleaseComObject(xlBook)
                                    xlBook = Nothing
                                End Try
                            End If
                        End If
                    End Try
                Finally
                    If openflg = False Then
                        If Not xlBooks Is Nothing Then
                            If System.Runtime.InteropServices.Marshal.IsComObject(xlBooks) Then System.Runtime.InteropServices.Marshal. _
                                ReleaseComObject(xlBooks)
                            xlBooks = Nothing
                        End If
                    End If
                End Try
            Finally
                If openflg = False Then
                    If Not xlApp Is Nothing Then
                        Try
                            xlApp.Quit()
                        Finally
                            If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
                            xlApp = Nothing

                        End Try
                    End If
                End If
            End Try

        Catch ex As Exception
            Throw
        Finally
            Pv_GridEventFlg = False
            Me.ProcessControl("END")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the form's busy state. "ON" hides and disables the form, "OFF" shows and enables it,
    ''' "WAIT" disables it with a wait cursor, and any other value restores the cursor and enables
    ''' it.
    ''' </summary>
    Private Sub ProcessControl(ByVal Flg As String)



        Try
            ' Callers in this class pass "WAIT" at the start and "END" in Finally, so a failed
            ' import or export still leaves the form usable.
            If Flg = "ON" Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Me.Enabled = False
                Me.Visible = False

            ElseIf Flg = "OFF" Then

                Me.Cursor = System.Windows.Forms.Cursors.Default
                Me.Visible = True
                Me.Enabled = True

            ElseIf Flg = "WAIT" Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Me.Enabled = False

            Else
                ' Reached for "END"; visibility is left as it is.
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Me.Enabled = True

            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub
End Class
