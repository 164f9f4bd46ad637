' Shows a preview dialog that pages through the rows of a mail DataTable one row at a time,
' putting each row's address, subject and body columns into the form's controls. The current row
' index Pv_MailNo is shared by the load, previous and next handlers. Loading calls FormClear to
' show row 0, and the two buttons move the index by one within the table's bounds. The result for
' the caller is left in RetCd, and every exit path hides the form rather than closing it, so the
' form object stays alive for the caller to read RetCd.
Imports log4net
Imports System.Reflection

Public Class MailPreview

#Region "フィールド"

    ''' ログ
    Private log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' メールデータテーブル
    ''' </summary>
    Dim Pv_MailMsgDt As DataTable

    ''' <summary>
    ''' メール番号
    ''' </summary>
    Dim Pv_MailNo As Integer

#End Region

#Region "定数"

    ''' <summary>
    ''' 定数 終了コードOK
    ''' </summary>
    Const Pc_OK As Integer = 0

    ''' <summary>
    ''' ボタンの押下結果 キャンセル(戻る)
    ''' </summary>
    Const Pc_Cansel As Integer = 9

    ''' <summary>
    ''' 定数 終了コードエラー
    ''' </summary>
    Const Pc_Error As Integer = -1

#End Region

#Region "プロパティ"


    ''' <summary>
    '''　返り値(この値により呼び出し元の処理分離)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property RetCd() As Integer
        Get
            Return _RetCd
        End Get
        Set(ByVal Value As Integer)
            _RetCd = Value
        End Set
    End Property

    ''' <summary>
    '''　返り値(この値により呼び出し元の処理分離)
    ''' </summary>
    ''' <remarks></remarks>
    Private _RetCd As Integer

#End Region

#Region "コンストラクタ"

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' The table passed here is kept by reference and read again on every navigation. It must hold
    ''' the columns メールアドレス, 件名 and 本文 and at least one row, because FormClear reads row 0 when the
    ''' form loads. RetCd starts as Pc_Error, so unless the back button sets Pc_Cansel the caller
    ''' sees the error code.
    ''' </summary>
    Public Sub New(ByVal MailMsgDt As DataTable)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        '--戻り値(不正終了)初期化
        RetCd = Pc_Error
        Pv_MailMsgDt = MailMsgDt
        Pv_MailNo = 0

    End Sub

#End Region

#Region "画面ロード"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     画面Loadイベント処理</summary>
    ''' <param name="sender">   送信元オブジェクト </param>
    ''' <param name="e">        イベント引数 </param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    '''     2018/12/6  新規作成
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub MailPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call FormClear()

    End Sub

#End Region

#Region "ひとつ前"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     ひとつ前イベント処理</summary>
    ''' <param name="sender">   送信元オブジェクト </param>
    ''' <param name="e">        イベント引数 </param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    '''     2018/12/6  新規作成
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            If Pv_MailNo = 0 Then
                MessageBox.Show("先頭データです。", "　情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' The index is decremented only after the zero check, so it stays at 0 or above. For
            ' example, at index 2 a click shows row 1, while at index 0 only the message appears
            ' and nothing changes.
            Pv_MailNo = Pv_MailNo - 1

            lblMailAddress.Text = Pv_MailMsgDt.Rows(Pv_MailNo).Item("メールアドレス").ToString
            txtKenmei.Text = Pv_MailMsgDt.Rows(Pv_MailNo).Item("件名").ToString
            txtMessage.Text = Pv_MailMsgDt.Rows(Pv_MailNo).Item("本文").ToString
            ' Clears the message label each time the shown row changes.
            lblMsg.Text = ""

            Exit Sub


        Catch ex As Exception

            ' Any exception while reading the row, such as a missing column, shows its message,
            ' sets the error code and hides the dialog, so navigation ends there.
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            RetCd = Pc_Error    '--返り値(不正終了)
            Me.Hide()

            Exit Sub

        End Try

    End Sub

#End Region

#Region "ひとつ後"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     ひとつ後イベント処理</summary>
    ''' <param name="sender">   送信元オブジェクト </param>
    ''' <param name="e">        イベント引数 </param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    '''     2018/12/6  新規作成
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try
            ' With N rows the last valid index is N - 1. For example, with 3 rows clicks move the
            ' index from 0 to 1 to 2, and a click at 2 only shows the message. An empty table
            ' gives Count - 1 = -1, so 0 >= -1 also stops here.
            If Pv_MailNo >= Pv_MailMsgDt.Rows.Count - 1 Then
                MessageBox.Show("最終データです。", "　情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' The index is incremented only after the bound check, so it never passes Count - 1.
            Pv_MailNo = Pv_MailNo + 1

            lblMailAddress.Text = Pv_MailMsgDt.Rows(Pv_MailNo).Item("メールアドレス").ToString
            txtKenmei.Text = Pv_MailMsgDt.Rows(Pv_MailNo).Item("件名").ToString
            txtMessage.Text = Pv_MailMsgDt.Rows(Pv_MailNo).Item("本文").ToString
            lblMsg.Text = ""

            Exit Sub


        Catch ex As Exception

            ' Same handling as in the previous-row handler: the exception message is shown, the
            ' error code is set and the form is hidden.
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            RetCd = Pc_Error    '--返り値(不正終了)
            Me.Hide()

            Exit Sub

        End Try

    End Sub

#End Region

#Region "戻る"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     戻るイベント処理</summary>
    ''' <param name="sender">   送信元オブジェクト </param>
    ''' <param name="e">        イベント引数 </param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    '''     2018/12/6  新規作成
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub Button0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button0.Click

        ' The back button is the only path that sets Pc_Cansel. Hide keeps the form object, so the
        ' caller can still read RetCd after the dialog returns.
        RetCd = Pc_Cansel
        Me.Hide()

    End Sub

#End Region

#Region "画面クリア"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     画面クリア処理</summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    '''     2018/12/7  新規作成
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Public Sub FormClear()

        ' Being public, FormClear can also be called to put the form back on the first row; it
        ' sets the window position and title before filling the controls.
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "『宛名くんPlus』 メール本文 プレビュー"

        ' Resetting the index here keeps it in step with the controls, so a following previous
        ' click reports the first row and a next click moves to row 1.
        Pv_MailNo = 0

        lblMailAddress.Text = Pv_MailMsgDt.Rows(Pv_MailNo).Item("メールアドレス").ToString
        txtKenmei.Text = Pv_MailMsgDt.Rows(Pv_MailNo).Item("件名").ToString
        txtMessage.Text = Pv_MailMsgDt.Rows(Pv_MailNo).Item("本文").ToString
        lblMsg.Text = ""

        ' Puts focus on the back button once the first row is shown.
        Me.ActiveControl = Button0

    End Sub

#End Region

End Class
