''' <summary>
''' Import and export dialog (F5 and F6). InOutKbn "1" is import and "2" is export. The caller reads
''' RetCd, StyleNo, FileName and TitleFlg after the form hides itself.
''' </summary>
Public Class CsvForm

#Region "変数等"

    ''' <summary>
    ''' Base folder from WelratorFunc.GetBasePath, set in the Shown handler; the style file path is
    ''' built from it, and an empty value ends the dialog with Pc_Error before the combo is filled.
    ''' </summary>
    Private Pv_FullPath As String
    ''' <summary>
    ''' One No per combo item, same index. Index 0 is the empty No of the default mapping.
    ''' </summary>
    Private AtenaNoAr As New ArrayList

    ''' <summary>
    ''' The three RetCd values: Pc_OK is set only by btnOK after a file name is given, Pc_Cansel
    ''' only by btnBack, and Pc_Error by the constructor and each failure path of the Shown handler.
    ''' </summary>
    Private Const Pc_OK As Integer = 0
    Private Const Pc_Cansel As Integer = 9
    Private Const Pc_Error As Integer = -1

    ''' <summary>
    ''' Only "1" means import; any other value, an unset one included, gets the export title and the
    ''' save dialog.
    ''' </summary>
    Private _InOutKbn As String
    Public Property InOutKbn() As String
        Get
            Return _InOutKbn
        End Get
        Set(ByVal value As String)
            _InOutKbn = value
        End Set
    End Property

    Private _RetCd As Integer
    Public Property RetCd() As Integer
        Get
            Return _RetCd
        End Get
        Set(ByVal value As Integer)
            _RetCd = value
        End Set
    End Property

    Private _StyleNo As String
    ''' <summary>
    ''' No of the chosen style, or an empty string for the default mapping.
    ''' </summary>
    Public Property StyleNo() As String
        Get
            Return _StyleNo
        End Get
        Set(ByVal value As String)
            _StyleNo = value
        End Set
    End Property

    ''' <summary>
    ''' Trimmed text of the file name box; when RetCd is Pc_OK it is never empty or blank.
    ''' </summary>
    Private _FileName As String
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
        End Set
    End Property

    Private _TitleFlg As Boolean
    ''' <summary>
    ''' True when the first line of the file is a header.
    ''' </summary>
    Public Property TitleFlg() As Boolean
        Get
            Return _TitleFlg
        End Get
        Set(ByVal value As Boolean)
            _TitleFlg = value
        End Set
    End Property

#End Region

    Public Sub New()

        InitializeComponent()

        ' Starts as an error result, like the other dialogs.
        RetCd = Pc_Error

    End Sub

    ''' <summary>
    ''' Runs its checks in order (base path, then style file present, then style file format) and
    ''' stops at the first failure, which shows a message, leaves RetCd at Pc_Error and hides the
    ''' form. Only when all pass are the combo and AtenaNoAr filled, which btnOK depends on.
    ''' </summary>
    Private Sub CsvForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            If InOutKbn = "1" Then
                Me.Text = "『宛名くんPlus』 データ取込"
            Else
                Me.Text = "『宛名くんPlus』 ＣＳＶ保存"
            End If
            lblErr.Text = String.Empty

            Pv_FullPath = WelratorFunc.GetBasePath()
            If Pv_FullPath = String.Empty Then
                Dim tmpMsgBoxText1 As String = "基準パスが取得できませんでした。" & vbCrLf & vbCrLf _
                                & "申し訳ありませんが『宛名くん』はご利用できません。"
                MessageBox.Show(tmpMsgBoxText1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                RetCd = Pc_Error
                Me.Hide()
                Exit Sub
            End If

            '宛名様式ファイル
            Dim tmpAtenaStylePath As String = Pv_FullPath & "\" & WelratorConst.AtenaStyleXml
            If System.IO.File.Exists(tmpAtenaStylePath) = False Then
                Dim tmpMsgBoxText1 As String = "『宛名くん』の様式設定ファイル「" & tmpAtenaStylePath & "」が見つかりませんでした。" & vbCrLf & vbCrLf _
                                & "申し訳ありませんが『宛名くん』はご利用できません。"
                MessageBox.Show(tmpMsgBoxText1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                RetCd = Pc_Error
                Me.Hide()
                Exit Sub
            End If

            Dim tmpDataSet As New System.Data.DataSet
            ' A file that is not readable XML throws here and is reported by the Catch below.
            tmpDataSet.ReadXml(tmpAtenaStylePath)
            ' Nothing when the file has no Style_Sheet table; XmlCheck returns False for Nothing,
            ' so that case gets the format message rather than an exception.
            Dim tmpTable As System.Data.DataTable = tmpDataSet.Tables("Style_Sheet")

            ' Requires the No, Name and Item0 to Item8 columns, so the Name and No reads below
            ' cannot fail on a missing column.
            If WelratorFunc.XmlCheck(tmpTable, WelratorConst.AtenaStyleXml) = False Then
                Dim tmpMsgBoxText1 As String = "『宛名くん』の様式設定ファイル「" & tmpAtenaStylePath & "」の形式に誤りがあります。" _
                                & vbCrLf & vbCrLf _
                                & "『宛名くん』を終了します、上記ファイルを削除してやり直してください。"
                MessageBox.Show(tmpMsgBoxText1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                RetCd = Pc_Error
                Me.Hide()
                Exit Sub
            End If

            ' Index 0 is the default mapping; its empty No does not parse, so MainForm falls back
            ' to the column order of the grid.
            AtenaNoAr.Clear()
            With cmbStyleSelect
                .Items.Clear()
                .BeginUpdate()
                .Items.Add("※標準の項目順")
                AtenaNoAr.Add("")

                ' Each style row adds one combo item and one No, keeping the two lists the same
                ' length. With two style rows the items are default, row 0 Name, row 1 Name, and
                ' AtenaNoAr is "", row 0 No, row 1 No.
                For i As Integer = 0 To tmpTable.Rows.Count - 1
                    .Items.Add(tmpTable.Rows(i).Item("Name").ToString())
                    AtenaNoAr.Add(tmpTable.Rows(i).Item("No").ToString())
                Next

                .EndUpdate()
                ' Index 0 is selected, so btnOK never reads AtenaNoAr at index -1 after a
                ' successful load.
                .SelectedIndex = 0
            End With

            Me.ActiveControl = txtFileName

        Catch ex As Exception
            Dim tmpMsgBoxText1 As String = "『宛名くん』画面起動時にエラーが発生しました。" & vbCrLf & vbCrLf _
                    & ex.Message
            MessageBox.Show(tmpMsgBoxText1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RetCd = Pc_Error
            Me.Hide()
        End Try

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        ' Import may read CSV or Excel files; export writes CSV only.
        Dim tmpDialog As FileDialog
        If InOutKbn = "1" Then
            tmpDialog = New OpenFileDialog
            tmpDialog.Filter = "入力ファイル(*.csv;*.xls;*.xlsx)|*.csv;*.xls;*.xlsx"
            tmpDialog.Title = "入力ファイルを指定してください"
        Else
            tmpDialog = New SaveFileDialog
            tmpDialog.Filter = "ＣＳＶファイル(*.csv)|*.csv"
            tmpDialog.Title = "出力ファイルを指定してください"
        End If
        ' The dialog opens on the name already typed, trimmed.
        tmpDialog.FileName = Trim(txtFileName.Text)
        tmpDialog.RestoreDirectory = True

        ' Cancelling the file dialog leaves the box unchanged.
        If tmpDialog.ShowDialog() = DialogResult.OK Then
            txtFileName.Text = tmpDialog.FileName
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Clears the highlight and message of an earlier rejected attempt.
        txtFileName.BackColor = Color.White
        lblErr.Text = String.Empty

        ' A blank or whitespace-only name keeps the form shown and RetCd unchanged.
        If Trim(txtFileName.Text) = String.Empty Then
            txtFileName.BackColor = Color.Magenta
            Me.ActiveControl = txtFileName
            lblErr.Text = "ファイル名を入力してください。"
            Exit Sub
        End If

        ' The combo index is also the AtenaNoAr index; for example, index 0 gives "", the default
        ' mapping.
        StyleNo = AtenaNoAr(cmbStyleSelect.SelectedIndex)
        FileName = Trim(txtFileName.Text)
        TitleFlg = cbxTitle.Checked

        RetCd = Pc_OK
        Me.Hide()

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        RetCd = Pc_Cansel
        Me.Hide()

    End Sub

End Class
