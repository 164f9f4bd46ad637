''' <summary>
''' Lets the user pick, create, edit and delete named column-layout styles, kept as rows of a
''' Style_Sheet table in an XML file under the folder returned by WelratorFunc.GetBasePath. On Shown
''' the file is checked and loaded into Pv_dtSet, and the combo box is filled with an "add new"
''' entry followed by each style name, while AtenaNoAr holds the matching No values at the same
''' indexes. The form runs in two modes held in Pv_Mode: "0" for choosing a style and "1" for
''' editing one, with ClearControls enabling one set of controls or the other. Edit loads the chosen
''' row, or blanks for a new one, into ten column boxes, and Register validates them through
''' ColmunCheck. Register and Delete change the table, renumber every row by name order, rewrite the
''' file, rebuild the combo box and return to mode "0". RetCd is set to Pc_Error on each path that
''' hides the form.
''' </summary>
Public Class SetupForm

#Region "変数等"

    ''' <summary>
    ''' Base folder from WelratorFunc.GetBasePath; Shown, Delete and Register each build the style
    ''' file path by appending a backslash and WelratorConst.AtenaStyleXml to it.
    ''' </summary>
    Private Pv_FullPath As String
    ''' <summary>
    ''' Screen mode: "0" while choosing a style in the combo box, "1" while editing one. InitForm,
    ''' Edit, Cancel, Delete and Register set it, and KeyDown reads it to decide whether Return
    ''' moves focus.
    ''' </summary>
    Private Pv_Mode As String
    ''' <summary>
    ''' Holds the loaded style file. Its Style_Sheet table is the working copy that Edit reads from
    ''' and that Delete and Register change before writing it back out.
    ''' </summary>
    Private Pv_dtSet As New System.Data.DataSet
    ''' <summary>
    ''' Parallel to cmbStyleSelect.Items: entry k is the No of the style shown at combo index k, and
    ''' index 0 holds an empty string for the "add new" item. Both lists are cleared and refilled
    ''' together in each place that builds them, and Edit relies on that to find the right row.
    ''' </summary>
    Private AtenaNoAr As New ArrayList

    ''' <summary>
    ''' No of the style being edited, taken from AtenaNoAr by Edit. "0" marks a new style, which
    ''' Register inserts as a row and which clashes with any existing row of the same name.
    ''' </summary>
    Private Pv_StyleNo As String

    Private Const Pc_OK As Integer = 0
    Private Const Pc_Error As Integer = -1

    ''' <summary>
    ''' Result code of the form. The constructor starts it at Pc_Error, and each path here that
    ''' hides the form sets Pc_Error again.
    ''' </summary>
    Private _RetCd As Integer
    Public Property RetCd() As Integer
        Get
            Return _RetCd
        End Get
        Set(ByVal value As Integer)
            _RetCd = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' RetCd starts at Pc_Error before the form is shown, so closing the window by other means also
    ''' leaves it at -1.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        RetCd = Pc_Error

    End Sub

#Region "Termイベント"

    ''' <summary>
    ''' Prepares the empty selection screen. InitForm sets mode "0" and key preview,
    ''' ClearControls("0") enables only the combo box, Edit and Back, and FormClear empties the text
    ''' boxes. The style file itself is read later, in Shown.
    ''' </summary>
    Private Sub SetupForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitForm()
        ClearControls("0")
        FormClear()


    End Sub

    ''' <summary>
    ''' Finds the base folder and confirms that the style file exists and is not held by another
    ''' process. It then loads the file, checks its table with WelratorFunc.XmlCheck and fills the
    ''' combo box. Each failure shows a message, sets RetCd to Pc_Error and hides the form, so no
    ''' style list is built from a missing or rejected file.
    ''' </summary>
    Private Sub SetupForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim tmpAtenaStylePath As String
        Try

            ' Without a base path no file path can be built, so an empty result ends the form at
            ' once.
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
            tmpAtenaStylePath = Pv_FullPath & "\" & WelratorConst.AtenaStyleXml

            ' Renaming the file to .bak and straight back leaves it unchanged. If another process
            ' has the file open, File.Move can raise an IOException here, which the IOException
            ' handler below reports before anything is read.
            If System.IO.File.Exists(tmpAtenaStylePath) = True Then
                System.IO.File.Move(tmpAtenaStylePath, tmpAtenaStylePath & ".bak")
                System.IO.File.Move(tmpAtenaStylePath & ".bak", tmpAtenaStylePath)
            Else
                Dim tmpMsgBoxText1 As String = "『宛名くん』の様式設定ファイル「" & tmpAtenaStylePath & "」が見つかりませんでした。" & vbCrLf & vbCrLf _
                                & "申し訳ありませんが『宛名くん』はご利用できません。"
                MessageBox.Show(tmpMsgBoxText1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                RetCd = Pc_Error
                Me.Hide()
                Exit Sub
            End If

            ' This is the combo index selected once the list is built; 0 is the "add new" entry.
            Dim tmpNo As Integer = 0

            'テンプレートマスターの読込
            Pv_dtSet.ReadXml(tmpAtenaStylePath)

            ' Style_Sheet is the table every other handler works on. ReadXml takes table names
            ' from the element names in the file, so this name has to match them.
            Dim tmpTable As System.Data.DataTable = Pv_dtSet.Tables("Style_Sheet")


            ' XmlCheck receives the table and the file name. A False result ends the form and
            ' tells the user to delete the file and try again.
            If WelratorFunc.XmlCheck(tmpTable, WelratorConst.AtenaStyleXml) = False Then
                Dim tmpMsgBoxText1 As String = "『宛名くん』の様式設定ファイル「" & tmpAtenaStylePath & "」の形式に誤りがあります。" _
                                & vbCrLf & vbCrLf _
                                & "『宛名くん』を終了します、上記ファイルを削除してやり直してください。"
                MessageBox.Show(tmpMsgBoxText1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                RetCd = Pc_Error
                Me.Hide()
                Exit Sub
            End If
            ' The combo list and AtenaNoAr are rebuilt in step: first the "add new" entry with an
            ' empty No, then one entry per row in table order. For example, rows 001 "A" and 002
            ' "B" give the items ["add new", "A", "B"] and AtenaNoAr ["", "001", "002"].
            AtenaNoAr.Clear()
            With cmbStyleSelect
                .Items.Clear()
                .BeginUpdate()
                .Items.Add("※新規に追加する")
                AtenaNoAr.Add("")

                For i As Integer = 0 To tmpTable.Rows.Count - 1
                    .Items.Add(tmpTable.Rows(i).Item("Name").ToString())
                    AtenaNoAr.Add(tmpTable.Rows(i).Item("No").ToString())
                Next

                .EndUpdate()
                .SelectedIndex = tmpNo
            End With

            ' Focus and a full text selection go to the combo box, so the user can pick or type a
            ' style at once.
            Me.ActiveControl = cmbStyleSelect
            cmbStyleSelect.SelectAll()



        Catch fex As System.IO.IOException
            ' Error numbers 55 and 57 mean the file is in use by another process. Any other
            ' number is shown to the user.
            If Err.Number = 55 Or Err.Number = 57 Then
                ' 上記エラーの場合、他プロセスで使用中なので終了
                Dim tmpMsgBoxText1 As String = "『宛名くん』の様式設定ファイルが、別プロセスで使用中です。" _
                                             & vbCrLf & vbCrLf _
                                             & "終了してから再度実行してください。"
                MessageBox.Show(tmpMsgBoxText1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                RetCd = Pc_Error
                Me.Hide()
            Else
                ' 上記以外の場合、エラー内容を表示して終了
                Dim tmpMsgBoxText1 As String = "『宛名くん』の様式設定ファイル確認時にエラーが発生しました。" _
                        & vbCrLf & "Err.Number:" & Err.Number _
                        & vbCrLf & vbCrLf _
                        & "終了してから再度実行してください。"
                MessageBox.Show(tmpMsgBoxText1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                RetCd = Pc_Error
                Me.Hide()
            End If
        Catch ex As Exception
            ' Any other exception, for example one raised while reading the file, ends the form
            ' the same way and shows the exception message.
            Dim tmpMsgBoxText1 As String = "『宛名くん』画面起動時にエラーが発生しました。" & vbCrLf & vbCrLf _
                    & ex.Message
            MessageBox.Show(tmpMsgBoxText1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RetCd = Pc_Error
            Me.Hide()
        End Try

    End Sub

    ''' <summary>
    ''' With KeyPreview on, the form sees each key before the focused control does. In edit mode,
    ''' Return moves focus like Tab (Shift+Return moves backwards) and selects the text of the newly
    ''' focused control. The style name box and the last column box wrap round to each other at the
    ''' two ends.
    ''' </summary>
    Private Sub SetupForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim tmpAcCtrl As Control
        Try
            ' In selection mode, keys are left to the controls themselves.
            If Pv_Mode = "0" Then
                Exit Sub
            End If

            tmpAcCtrl = Me.ActiveControl
            If tmpAcCtrl Is Nothing Then
                Exit Sub
            End If

            ' Keys pressed while a control named dgvMeisai has focus are left alone.
            If tmpAcCtrl.Name = "dgvMeisai" Then
                Exit Sub
            End If

            ' This is the wrap-around: Shift+Return in the style name jumps to the last column
            ' box, and Return in the last column box jumps back to the name. Both exit early so
            ' that SelectNextControl does not also move focus.
            If tmpAcCtrl.Name = "txtStyleName" And e.KeyCode = Windows.Forms.Keys.Return And e.Shift = True Then
                txtItem9.Focus()
                txtItem9.SelectAll()
                Exit Sub
            ElseIf tmpAcCtrl.Name = "txtItem9" And e.KeyCode = Windows.Forms.Keys.Return And e.Shift = False Then
                txtStyleName.Focus()
                txtStyleName.SelectAll()
                Exit Sub
            End If

            ' Ctrl+Return does not move focus, but it still falls through to the text selection
            ' below.
            If e.KeyCode = Windows.Forms.Keys.Return Then
                If e.Control = False Then
                    ' The arguments are (control, forward, tabStopOnly, nested, wrap). Forward is
                    ' Not Shift, so Shift+Return goes to the previous control.
                    Me.SelectNextControl(Me.ActiveControl, Not e.Shift, True, True, True)
                End If

                ' The cast assumes the focused control is a ComboBox when its name starts with
                ' "cmb"; a button or the check box has no text to select.
                If Me.ActiveControl.Name.Substring(0, 3) = "cmb" Then
                    Dim tmpCombo As ComboBox = Me.ActiveControl
                    tmpCombo.SelectAll()
                ElseIf TypeOf Me.ActiveControl Is TextBox Then
                    Dim tmpText As TextBox = Me.ActiveControl
                    tmpText.SelectAll()
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Switches every column box between the two forms the WelratorFunc helpers convert between.
    ''' Checking turns numeric entries into ColNumToAlp text, and unchecking turns entries into
    ''' ColAlpToNum numbers. Entries are first trimmed and validated by ColmunCheck; if that fails,
    ''' the box is reset to unchecked and nothing is converted.
    ''' </summary>
    Private Sub cbxItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxItem.CheckedChanged

        ' The handler detaches itself so that its own change to cbxItem.Checked below does not run
        ' it again. The Finally block reattaches it on every exit, including Exit Sub and
        ' exceptions.
        RemoveHandler cbxItem.CheckedChanged, New EventHandler(AddressOf Me.cbxItem_CheckedChanged)
        ' 例外が発生する可能性のある処理をブロック
        Try
            ' One converted number per column box, index k belonging to txtItemk.
            Dim tmpNum(9) As Integer

            ' Earlier error colours and the message are cleared first, so only this run's problem
            ' is shown.
            txtItem0.BackColor = Color.White
            txtItem1.BackColor = Color.White
            txtItem2.BackColor = Color.White
            txtItem3.BackColor = Color.White
            txtItem4.BackColor = Color.White
            txtItem5.BackColor = Color.White
            txtItem6.BackColor = Color.White
            txtItem7.BackColor = Color.White
            txtItem8.BackColor = Color.White
            txtItem9.BackColor = Color.White
            lblErr.Text = ""

            txtItem0.Text = Trim(txtItem0.Text)
            txtItem1.Text = Trim(txtItem1.Text)
            txtItem2.Text = Trim(txtItem2.Text)
            txtItem3.Text = Trim(txtItem3.Text)
            txtItem4.Text = Trim(txtItem4.Text)
            txtItem5.Text = Trim(txtItem5.Text)
            txtItem6.Text = Trim(txtItem6.Text)
            txtItem7.Text = Trim(txtItem7.Text)
            txtItem8.Text = Trim(txtItem8.Text)
            txtItem9.Text = Trim(txtItem9.Text)

            ' ColmunCheck may blank entries that are "0", "00" or "000", and it marks failing
            ' boxes itself. Unchecking here happens while the handler is detached, so no second
            ' conversion starts.
            If ColmunCheck() = False Then
                cbxItem.Checked = False
                Exit Sub
            End If

            ' Checked: only boxes that WelratorFunc.IsNumeric accepts are converted with
            ' ColNumToAlp. Boxes already holding other text stay as they are.
            If cbxItem.Checked = True Then
                If txtItem0.Text <> String.Empty Then
                    If WelratorFunc.IsNumeric(txtItem0.Text) = True Then
                        txtItem0.Text = WelratorFunc.ColNumToAlp(Convert.ToInt32(txtItem0.Text))
                    End If
                End If
                If txtItem1.Text <> String.Empty Then
                    If WelratorFunc.IsNumeric(txtItem1.Text) = True Then
                        txtItem1.Text = WelratorFunc.ColNumToAlp(Convert.ToInt32(txtItem1.Text))
                    End If
                End If
                If txtItem2.Text <> String.Empty Then
                    If WelratorFunc.IsNumeric(txtItem2.Text) = True Then
                        txtItem2.Text = WelratorFunc.ColNumToAlp(Convert.ToInt32(txtItem2.Text))
                    End If
                End If
                If txtItem3.Text <> String.Empty Then
                    If WelratorFunc.IsNumeric(txtItem3.Text) = True Then
                        txtItem3.Text = WelratorFunc.ColNumToAlp(Convert.ToInt32(txtItem3.Text))
                    End If
                End If
                If txtItem4.Text <> String.Empty Then
                    If WelratorFunc.IsNumeric(txtItem4.Text) = True Then
                        txtItem4.Text = WelratorFunc.ColNumToAlp(Convert.ToInt32(txtItem4.Text))
                    End If
                End If
                If txtItem5.Text <> String.Empty Then
                    If WelratorFunc.IsNumeric(txtItem5.Text) = True Then
                        txtItem5.Text = WelratorFunc.ColNumToAlp(Convert.ToInt32(txtItem5.Text))
                    End If
                End If
                If txtItem6.Text <> String.Empty Then
                    If WelratorFunc.IsNumeric(txtItem6.Text) = True Then
                        txtItem6.Text = WelratorFunc.ColNumToAlp(Convert.ToInt32(txtItem6.Text))
                    End If
                End If
                If txtItem7.Text <> String.Empty Then
                    If WelratorFunc.IsNumeric(txtItem7.Text) = True Then
                        txtItem7.Text = WelratorFunc.ColNumToAlp(Convert.ToInt32(txtItem7.Text))
                    End If
                End If
                If txtItem8.Text <> String.Empty Then
                    If WelratorFunc.IsNumeric(txtItem8.Text) = True Then
                        txtItem8.Text = WelratorFunc.ColNumToAlp(Convert.ToInt32(txtItem8.Text))
                    End If
                End If
                If txtItem9.Text <> String.Empty Then
                    If WelratorFunc.IsNumeric(txtItem9.Text) = True Then
                        txtItem9.Text = WelratorFunc.ColNumToAlp(Convert.ToInt32(txtItem9.Text))
                    End If
                End If
            Else
                ' Unchecked: all ten numbers are computed first, and every range check runs before
                ' any box is rewritten. A rejected box therefore leaves all boxes with their
                ' trimmed text.
                tmpNum(0) = WelratorFunc.ColAlpToNum(txtItem0.Text)
                tmpNum(1) = WelratorFunc.ColAlpToNum(txtItem1.Text)
                tmpNum(2) = WelratorFunc.ColAlpToNum(txtItem2.Text)
                tmpNum(3) = WelratorFunc.ColAlpToNum(txtItem3.Text)
                tmpNum(4) = WelratorFunc.ColAlpToNum(txtItem4.Text)
                tmpNum(5) = WelratorFunc.ColAlpToNum(txtItem5.Text)
                tmpNum(6) = WelratorFunc.ColAlpToNum(txtItem6.Text)
                tmpNum(7) = WelratorFunc.ColAlpToNum(txtItem7.Text)
                tmpNum(8) = WelratorFunc.ColAlpToNum(txtItem8.Text)
                tmpNum(9) = WelratorFunc.ColAlpToNum(txtItem9.Text)

                ' A number above 999 marks this box, focuses it and stops. Because the checks run
                ' in box order 0 to 9, only the first such box is reported.
                If tmpNum(0) > 999 Then
                    txtItem0.BackColor = Color.Magenta
                    Me.ActiveControl = txtItem0
                    txtItem0.SelectAll()
                    lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                    Exit Sub
                End If

                If tmpNum(1) > 999 Then
                    txtItem1.BackColor = Color.Magenta
                    Me.ActiveControl = txtItem1
                    txtItem1.SelectAll()
                    lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                    Exit Sub
                End If

                If tmpNum(2) > 999 Then
                    txtItem2.BackColor = Color.Magenta
                    Me.ActiveControl = txtItem2
                    txtItem2.SelectAll()
                    lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                    Exit Sub
                End If

                If tmpNum(3) > 999 Then
                    txtItem3.BackColor = Color.Magenta
                    Me.ActiveControl = txtItem3
                    txtItem3.SelectAll()
                    lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                    Exit Sub
                End If

                If tmpNum(4) > 999 Then
                    txtItem4.BackColor = Color.Magenta
                    Me.ActiveControl = txtItem4
                    txtItem4.SelectAll()
                    lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                    Exit Sub
                End If

                If tmpNum(5) > 999 Then
                    txtItem5.BackColor = Color.Magenta
                    Me.ActiveControl = txtItem5
                    txtItem5.SelectAll()
                    lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                    Exit Sub
                End If

                If tmpNum(6) > 999 Then
                    txtItem6.BackColor = Color.Magenta
                    Me.ActiveControl = txtItem6
                    txtItem6.SelectAll()
                    lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                    Exit Sub
                End If

                If tmpNum(7) > 999 Then
                    txtItem7.BackColor = Color.Magenta
                    Me.ActiveControl = txtItem7
                    txtItem7.SelectAll()
                    lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                    Exit Sub
                End If

                If tmpNum(8) > 999 Then
                    txtItem8.BackColor = Color.Magenta
                    Me.ActiveControl = txtItem8
                    txtItem8.SelectAll()
                    lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                    Exit Sub
                End If

                If tmpNum(9) > 999 Then
                    txtItem9.BackColor = Color.Magenta
                    Me.ActiveControl = txtItem9
                    txtItem9.SelectAll()
                    lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                    Exit Sub
                End If

                ' Only a positive result replaces the text; a result of zero or less leaves the
                ' box as it was typed.
                If tmpNum(0) > 0 Then
                    txtItem0.Text = tmpNum(0).ToString
                End If
                If tmpNum(1) > 0 Then
                    txtItem1.Text = tmpNum(1).ToString
                End If
                If tmpNum(2) > 0 Then
                    txtItem2.Text = tmpNum(2).ToString
                End If
                If tmpNum(3) > 0 Then
                    txtItem3.Text = tmpNum(3).ToString
                End If
                If tmpNum(4) > 0 Then
                    txtItem4.Text = tmpNum(4).ToString
                End If
                If tmpNum(5) > 0 Then
                    txtItem5.Text = tmpNum(5).ToString
                End If
                If tmpNum(6) > 0 Then
                    txtItem6.Text = tmpNum(6).ToString
                End If
                If tmpNum(7) > 0 Then
                    txtItem7.Text = tmpNum(7).ToString
                End If
                If tmpNum(8) > 0 Then
                    txtItem8.Text = tmpNum(8).ToString
                End If
                If tmpNum(9) > 0 Then
                    txtItem9.Text = tmpNum(9).ToString
                End If
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The exception is passed on after the message is shown. The Finally block still
            ' reattaches the handler as the exception leaves.
            Throw
        Finally
            ' 例外が発生してもしなくても必ず実行する処理
            AddHandler cbxItem.CheckedChanged, New EventHandler(AddressOf Me.cbxItem_CheckedChanged)
        End Try


    End Sub

#End Region

#Region "Termイベント"

    ''' <summary>
    ''' Back leaves without saving anything, with RetCd at Pc_Error.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        RetCd = Pc_Error
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Loads the style chosen in the combo box into the edit controls and switches to mode "1". The
    ''' "add new" entry, whose No is empty, matches no row, so it starts a blank new style unless
    ''' the table already holds 100 rows. Any exception ends the form with RetCd at Pc_Error.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            cmbStyleSelect.BackColor = Color.White
            lblErr.Text = ""

            ' Only blank combo text is rejected here; the row itself is found through
            ' SelectedIndex, not through the text.
            If Trim(cmbStyleSelect.Text) = String.Empty Then
                cmbStyleSelect.BackColor = Color.Magenta
                lblErr.Text = "様式を選択してください。"
                Exit Sub
            End If

            ' Boxes are emptied first, so a new style starts blank and a loaded style carries over
            ' nothing from the previous one.
            FormClear()



            Dim tmpTable As System.Data.DataTable = Pv_dtSet.Tables("Style_Sheet")
            ' A table read without an Item9 column gets one added in memory, so reading and
            ' writing row("Item9") below does not fail. The column is written out with the next
            ' save.
            If tmpTable.Columns.Contains("Item9") = False Then
                tmpTable.Columns.Add("Item9", GetType(String))
            End If

            ' SelectedIndex picks the No stored at the same position in AtenaNoAr, which works
            ' only because the combo list and AtenaNoAr are built together.
            Pv_StyleNo = AtenaNoAr(cmbStyleSelect.SelectedIndex)
            Dim tmpRows() As Data.DataRow = tmpTable.Select("No = '" & Pv_StyleNo & "'")

            ' An empty No, as stored for the "add new" entry, selects no row and so takes the
            ' new-style branch.
            If tmpRows.Length = 0 Then
                '新規
                If tmpTable.Rows.Count >= 100 Then
                    Dim tmpMsgBoxText1 As String = "様式の指定可能数を超えるので新規作成できません。"
                    MessageBox.Show(tmpMsgBoxText1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    lblErr.Text = "様式の指定数オーバー"
                    Exit Sub
                End If
                ' "0" is the new-style marker that Register tests for. The inserted row gets "000"
                ' and then its real No from the renumbering.
                Pv_StyleNo = "0"
                txtStyleName.Text = "新規作成"
            Else
                '修正
                txtStyleName.Text = tmpRows(0)("Name").ToString
                txtItem0.Text = tmpRows(0)("Item0").ToString
                txtItem1.Text = tmpRows(0)("Item1").ToString
                txtItem2.Text = tmpRows(0)("Item2").ToString
                txtItem3.Text = tmpRows(0)("Item3").ToString
                txtItem4.Text = tmpRows(0)("Item4").ToString
                txtItem5.Text = tmpRows(0)("Item5").ToString
                txtItem6.Text = tmpRows(0)("Item6").ToString
                txtItem7.Text = tmpRows(0)("Item7").ToString
                txtItem8.Text = tmpRows(0)("Item8").ToString
                txtItem9.Text = tmpRows(0)("Item9").ToString
            End If

            ' Setting the box False and then back raises CheckedChanged for each real change. When
            ' it is checked, the handler therefore runs twice, first converting to numbers and
            ' then back, so the freshly loaded values go through the same validation and
            ' conversion. When it is unchecked, neither assignment changes anything and no event
            ' fires.
            Dim tmpCheckFlag As Boolean = cbxItem.Checked
            cbxItem.Checked = False
            cbxItem.Checked = tmpCheckFlag

            ' ClearControls also resets every edit box to a white background, which clears marks
            ' left by the handler runs above.
            Pv_Mode = "1"
            ClearControls(Pv_Mode)

            txtStyleName.Focus()
            txtStyleName.SelectAll()


        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RetCd = Pc_Error
            Me.Hide()
        End Try

    End Sub

    ''' <summary>
    ''' Cancel discards what is in the edit boxes without touching the table or the file, and
    ''' returns to selection mode.
    ''' </summary>
    Private Sub btnCansel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCansel.Click

        FormClear()
        Pv_Mode = "0"
        ClearControls(Pv_Mode)

        Me.ActiveControl = cmbStyleSelect
        cmbStyleSelect.SelectAll()

    End Sub

    ''' <summary>
    ''' Asks for confirmation and removes the row whose No equals Pv_StyleNo from the in-memory
    ''' table. It then renumbers, saves and rebuilds the list the same way Register does, and any
    ''' exception hides the form with RetCd at Pc_Error.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Try
            Dim tmpStyleName As String = Trim(txtStyleName.Text)

            Dim tmpMsgBoxText1 As String = "ファイル様式「" & tmpStyleName & "」を削除してもよろしいですか？" _
                                            & vbCrLf & vbCrLf & _
                                            "削除する［はい］、削除しない［キャンセル］"
            ' Button2 (Cancel) is the default, so pressing Enter on the dialog does not delete.
            Dim tmpResult As DialogResult = MessageBox.Show(tmpMsgBoxText1, "確認", _
                                                            MessageBoxButtons.OKCancel, _
                                                            MessageBoxIcon.Question, _
                                                            MessageBoxDefaultButton.Button2)
            ' Only OK continues. Closing the dialog with the window's close button also returns
            ' Cancel.
            If tmpResult = DialogResult.Cancel Then
                Exit Sub
            End If

            Dim tmpTable As System.Data.DataTable = Pv_dtSet.Tables("Style_Sheet")

            ' Exit For is needed after Remove. The loop bound was fixed at the starting row count,
            ' so carrying on after a removal would shift later rows down and index past the end.
            For i As Integer = 0 To tmpTable.Rows.Count - 1
                If tmpTable.Rows(i)("No") = Pv_StyleNo Then
                    tmpTable.Rows.Remove(tmpTable.Rows(i))
                    Exit For
                End If
            Next

            Dim tmpXmlPath As String = Pv_FullPath & "\" & WelratorConst.AtenaStyleXml
            ' Select(Nothing, "Name ASC") returns all rows sorted by name, and each row then gets
            ' a three-digit No from its position. For example, remaining rows named "B", "A" and
            ' "C" become A=001, B=002 and C=003, so No values stay contiguous after a deletion.
            Dim tmpRows() As Data.DataRow = tmpTable.Select(Nothing, "Name ASC")
            For i As Integer = 0 To tmpRows.Length - 1
                tmpRows(i)("No") = (i + 1).ToString("000")
            Next

            ' Clone copies only the schema, so importing the sorted rows into it lets the file be
            ' written in name order. Pv_dtSet keeps its own row order but now carries the same new
            ' No values that AtenaNoAr will hold.
            Dim tmpDataSet As Data.DataSet = Pv_dtSet.Clone

            For Each tmpRow As DataRow In tmpRows
                tmpDataSet.Tables("Style_Sheet").ImportRow(tmpRow)
            Next
            ' WriteXml replaces the style file at the base path with the sorted copy.
            tmpDataSet.WriteXml(tmpXmlPath)

            FormClear()
            Pv_Mode = "0"
            ClearControls(Pv_Mode)

            MessageBox.Show("ファイル様式「" & tmpStyleName & "」を削除しました。", _
                        "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)


            ' The list is rebuilt from the saved copy, so the combo order and AtenaNoAr follow the
            ' name order written to the file.
            AtenaNoAr.Clear()
            With cmbStyleSelect
                .Items.Clear()
                .BeginUpdate()
                .Items.Add("※新規に追加する")
                AtenaNoAr.Add("")

                For i As Integer = 0 To tmpDataSet.Tables("Style_Sheet").Rows.Count - 1
                    .Items.Add(tmpDataSet.Tables("Style_Sheet").Rows(i).Item("Name").ToString())
                    AtenaNoAr.Add(tmpDataSet.Tables("Style_Sheet").Rows(i).Item("No").ToString())
                Next

                .EndUpdate()
                ' Selection returns to the "add new" entry.
                .SelectedIndex = 0
            End With


            Me.ActiveControl = cmbStyleSelect
            cmbStyleSelect.SelectAll()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RetCd = Pc_Error
            Me.Hide()
        End Try


    End Sub

    ''' <summary>
    ''' Validates the edited style, then writes it into the table as an update (existing No) or an
    ''' insert (Pv_StyleNo "0"). It then renumbers every row by name, saves the file and returns to
    ''' mode "0". Each validation failure marks the failing box magenta, sets lblErr and returns
    ''' before the table is touched.
    ''' </summary>
    Private Sub btnRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegist.Click
        Try
            txtStyleName.BackColor = Color.White
            txtItem0.BackColor = Color.White
            txtItem1.BackColor = Color.White
            txtItem2.BackColor = Color.White
            txtItem3.BackColor = Color.White
            txtItem4.BackColor = Color.White
            txtItem5.BackColor = Color.White
            txtItem6.BackColor = Color.White
            txtItem7.BackColor = Color.White
            txtItem8.BackColor = Color.White
            txtItem9.BackColor = Color.White
            lblErr.Text = ""

            ' Trimmed values are written back to the boxes, so the checks and the stored values
            ' see the same text.
            txtItem0.Text = Trim(txtItem0.Text)
            txtItem1.Text = Trim(txtItem1.Text)
            txtItem2.Text = Trim(txtItem2.Text)
            txtItem3.Text = Trim(txtItem3.Text)
            txtItem4.Text = Trim(txtItem4.Text)
            txtItem5.Text = Trim(txtItem5.Text)
            txtItem6.Text = Trim(txtItem6.Text)
            txtItem7.Text = Trim(txtItem7.Text)
            txtItem8.Text = Trim(txtItem8.Text)
            txtItem9.Text = Trim(txtItem9.Text)

            ' A blank style name is rejected before any column check runs.
            If Trim(txtStyleName.Text) = String.Empty Then
                txtStyleName.BackColor = Color.Magenta
                lblErr.Text = "ファイル様式名を入力してください。"
                Exit Sub
            End If

            ' ColmunCheck covers an empty layout, column text that is not valid, and duplicates,
            ' and it sets its own marks and message.
            If ColmunCheck() = False Then
                Exit Sub
            End If

            ' Each box is limited to three characters and, through ColAlpToNum, to 999. For
            ' example, "1000" fails on length alone, while an entry of three characters or fewer
            ' can still fail if ColAlpToNum returns more than 999.
            If txtItem0.Text.Length > 3 OrElse WelratorFunc.ColAlpToNum(txtItem0.Text) > 999 Then
                txtItem0.BackColor = Color.Magenta
                Me.ActiveControl = txtItem0
                txtItem0.SelectAll()
                lblErr.Text = "カラム（列）の変換で数値３桁を越えます。"
                Exit Sub
            End If

            If txtItem1.Text.Length > 3 OrElse WelratorFunc.ColAlpToNum(txtItem1.Text) > 999 Then
                txtItem1.BackColor = Color.Magenta
                Me.ActiveControl = txtItem1
                txtItem1.SelectAll()
                lblErr.Text = "カラム（列）位置が数値３桁を越えます。"
                Exit Sub
            End If

            If txtItem2.Text.Length > 3 OrElse WelratorFunc.ColAlpToNum(txtItem2.Text) > 999 Then
                txtItem2.BackColor = Color.Magenta
                Me.ActiveControl = txtItem2
                txtItem2.SelectAll()
                lblErr.Text = "カラム（列）位置が数値３桁を越えます。"
                Exit Sub
            End If

            If txtItem3.Text.Length > 3 OrElse WelratorFunc.ColAlpToNum(txtItem3.Text) > 999 Then
                txtItem3.BackColor = Color.Magenta
                Me.ActiveControl = txtItem3
                txtItem3.SelectAll()
                lblErr.Text = "カラム（列）位置が数値３桁を越えます。"
                Exit Sub
            End If

            If txtItem4.Text.Length > 3 OrElse WelratorFunc.ColAlpToNum(txtItem4.Text) > 999 Then
                txtItem4.BackColor = Color.Magenta
                Me.ActiveControl = txtItem4
                txtItem4.SelectAll()
                lblErr.Text = "カラム（列）位置が数値３桁を越えます。"
                Exit Sub
            End If

            If txtItem5.Text.Length > 3 OrElse WelratorFunc.ColAlpToNum(txtItem5.Text) > 999 Then
                txtItem5.BackColor = Color.Magenta
                Me.ActiveControl = txtItem5
                txtItem5.SelectAll()
                lblErr.Text = "カラム（列）位置が数値３桁を越えます。"
                Exit Sub
            End If

            If txtItem6.Text.Length > 3 OrElse WelratorFunc.ColAlpToNum(txtItem6.Text) > 999 Then
                txtItem6.BackColor = Color.Magenta
                Me.ActiveControl = txtItem6
                txtItem6.SelectAll()
                lblErr.Text = "カラム（列）位置が数値３桁を越えます。"
                Exit Sub
            End If

            If txtItem7.Text.Length > 3 OrElse WelratorFunc.ColAlpToNum(txtItem7.Text) > 999 Then
                txtItem7.BackColor = Color.Magenta
                Me.ActiveControl = txtItem7
                txtItem7.SelectAll()
                lblErr.Text = "カラム（列）位置が数値３桁を越えます。"
                Exit Sub
            End If

            If txtItem8.Text.Length > 3 OrElse WelratorFunc.ColAlpToNum(txtItem8.Text) > 999 Then
                txtItem8.BackColor = Color.Magenta
                Me.ActiveControl = txtItem8
                txtItem8.SelectAll()
                lblErr.Text = "カラム（列）位置が数値３桁を越えます。"
                Exit Sub
            End If

            If txtItem9.Text.Length > 3 OrElse WelratorFunc.ColAlpToNum(txtItem9.Text) > 999 Then
                txtItem9.BackColor = Color.Magenta
                Me.ActiveControl = txtItem9
                txtItem9.SelectAll()
                lblErr.Text = "カラム（列）位置が数値３桁を越えます。"
                Exit Sub
            End If

            Dim tmpTable As System.Data.DataTable = Pv_dtSet.Tables("Style_Sheet")
            If tmpTable.Columns.Contains("Item9") = False Then
                tmpTable.Columns.Add("Item9", GetType(String))
            End If


            ' Single quotes in the name are doubled for the DataTable filter, so the name a'b
            ' becomes the filter Name = 'a''b'.
            Dim tmpRows() As Data.DataRow = tmpTable.Select("Name = '" & Replace(Trim(txtStyleName.Text), "'", "''") & "'")
            If tmpRows.Length > 0 Then
                ' Comparing Pv_StyleNo with 0 converts the string to a number: "0" (a new style)
                ' is equal, but a loaded No such as "001" is not. A new style clashes with any row
                ' of that name. An edited style clashes only with a row under another No, so
                ' saving a style under its own name passes.
                If Pv_StyleNo = 0 Then
                    txtStyleName.BackColor = Color.Magenta
                    lblErr.Text = "既に同一のファイル様式名が存在します。"
                    Exit Sub
                ElseIf tmpRows(0)("No").ToString() <> Pv_StyleNo Then
                    txtStyleName.BackColor = Color.Magenta
                    lblErr.Text = "既に同一のファイル様式名が存在します。"
                    Exit Sub
                End If

            End If


            ' Value to store for each box: the ColAlpToNum number when it is positive, otherwise
            ' the trimmed text as entered.
            Dim tmpItem(9) As String

            If WelratorFunc.ColAlpToNum(txtItem0.Text) > 0 Then
                tmpItem(0) = WelratorFunc.ColAlpToNum(txtItem0.Text).ToString()
            Else
                tmpItem(0) = Trim(txtItem0.Text)
            End If
            If WelratorFunc.ColAlpToNum(txtItem1.Text) > 0 Then
                tmpItem(1) = WelratorFunc.ColAlpToNum(txtItem1.Text).ToString()
            Else
                tmpItem(1) = Trim(txtItem1.Text)
            End If
            If WelratorFunc.ColAlpToNum(txtItem2.Text) > 0 Then
                tmpItem(2) = WelratorFunc.ColAlpToNum(txtItem2.Text).ToString()
            Else
                tmpItem(2) = Trim(txtItem2.Text)
            End If
            If WelratorFunc.ColAlpToNum(txtItem3.Text) > 0 Then
                tmpItem(3) = WelratorFunc.ColAlpToNum(txtItem3.Text).ToString()
            Else
                tmpItem(3) = Trim(txtItem3.Text)
            End If
            If WelratorFunc.ColAlpToNum(txtItem4.Text) > 0 Then
                tmpItem(4) = WelratorFunc.ColAlpToNum(txtItem4.Text).ToString()
            Else
                tmpItem(4) = Trim(txtItem4.Text)
            End If
            If WelratorFunc.ColAlpToNum(txtItem5.Text) > 0 Then
                tmpItem(5) = WelratorFunc.ColAlpToNum(txtItem5.Text).ToString()
            Else
                tmpItem(5) = Trim(txtItem5.Text)
            End If
            If WelratorFunc.ColAlpToNum(txtItem6.Text) > 0 Then
                tmpItem(6) = WelratorFunc.ColAlpToNum(txtItem6.Text).ToString()
            Else
                tmpItem(6) = Trim(txtItem6.Text)
            End If
            If WelratorFunc.ColAlpToNum(txtItem7.Text) > 0 Then
                tmpItem(7) = WelratorFunc.ColAlpToNum(txtItem7.Text).ToString()
            Else
                tmpItem(7) = Trim(txtItem7.Text)
            End If
            If WelratorFunc.ColAlpToNum(txtItem8.Text) > 0 Then
                tmpItem(8) = WelratorFunc.ColAlpToNum(txtItem8.Text).ToString()
            Else
                tmpItem(8) = Trim(txtItem8.Text)
            End If
            If WelratorFunc.ColAlpToNum(txtItem9.Text) > 0 Then
                tmpItem(9) = WelratorFunc.ColAlpToNum(txtItem9.Text).ToString()
            Else
                tmpItem(9) = Trim(txtItem9.Text)
            End If


            ' Update branch: the row whose No equals Pv_StyleNo gets the new name and items. For a
            ' new style Pv_StyleNo is "0", a No the renumbering never assigns, so no row changes
            ' here.
            For i As Integer = 0 To tmpTable.Rows.Count - 1
                If tmpTable.Rows(i)("No") = Pv_StyleNo Then
                    tmpTable.Rows(i)("Name") = Trim(txtStyleName.Text)
                    tmpTable.Rows(i)("Item0") = tmpItem(0)
                    tmpTable.Rows(i)("Item1") = tmpItem(1)
                    tmpTable.Rows(i)("Item2") = tmpItem(2)
                    tmpTable.Rows(i)("Item3") = tmpItem(3)
                    tmpTable.Rows(i)("Item4") = tmpItem(4)
                    tmpTable.Rows(i)("Item5") = tmpItem(5)
                    tmpTable.Rows(i)("Item6") = tmpItem(6)
                    tmpTable.Rows(i)("Item7") = tmpItem(7)
                    tmpTable.Rows(i)("Item8") = tmpItem(8)
                    tmpTable.Rows(i)("Item9") = tmpItem(9)
                End If
            Next

            ' Insert branch: the new row starts with No "000" ("0" padded to three digits) and
            ' receives its real No from the renumbering below.
            If Pv_StyleNo = 0 Then
                Dim tmpNewRow As Data.DataRow = tmpTable.NewRow
                tmpNewRow("No") = Pv_StyleNo.PadLeft(3, "0")
                tmpNewRow("Name") = Trim(txtStyleName.Text)
                tmpNewRow("Item0") = tmpItem(0)
                tmpNewRow("Item1") = tmpItem(1)
                tmpNewRow("Item2") = tmpItem(2)
                tmpNewRow("Item3") = tmpItem(3)
                tmpNewRow("Item4") = tmpItem(4)
                tmpNewRow("Item5") = tmpItem(5)
                tmpNewRow("Item6") = tmpItem(6)
                tmpNewRow("Item7") = tmpItem(7)
                tmpNewRow("Item8") = tmpItem(8)
                tmpNewRow("Item9") = tmpItem(9)
                tmpTable.Rows.Add(tmpNewRow)
            End If

            Dim tmpXmlPath As String = Pv_FullPath & "\" & WelratorConst.AtenaStyleXml

            ' Same renumbering as in Delete: rows sorted by name get 001, 002 and so on, so a new
            ' style takes the slot that matches its name. For example, existing A=001 and C=002
            ' plus a new B give A=001, B=002 and C=003.
            Dim tmpRows2() As Data.DataRow = tmpTable.Select(Nothing, "Name ASC")
            For i As Integer = 0 To tmpRows2.Length - 1
                tmpRows2(i)("No") = (i + 1).ToString("000")
            Next

            ' Filling a schema clone in sorted order writes the file in name order without
            ' reordering Pv_dtSet.
            Dim tmpDataSet As Data.DataSet = Pv_dtSet.Clone

            For Each tmpRow As DataRow In tmpRows2
                tmpDataSet.Tables("Style_Sheet").ImportRow(tmpRow)
            Next
            tmpDataSet.WriteXml(tmpXmlPath)

            MessageBox.Show("ファイル様式「" & Trim(txtStyleName.Text) & "」を登録しました。", _
                    "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)

            FormClear()
            Pv_Mode = "0"
            ClearControls(Pv_Mode)

            ' Rebuilding from the saved copy keeps the combo items and AtenaNoAr aligned with the
            ' new No values.
            AtenaNoAr.Clear()
            With cmbStyleSelect
                .Items.Clear()
                .BeginUpdate()
                .Items.Add("※新規に追加する")
                AtenaNoAr.Add("")

                For i As Integer = 0 To tmpDataSet.Tables("Style_Sheet").Rows.Count - 1
                    .Items.Add(tmpDataSet.Tables("Style_Sheet").Rows(i).Item("Name").ToString())
                    AtenaNoAr.Add(tmpDataSet.Tables("Style_Sheet").Rows(i).Item("No").ToString())
                Next

                .EndUpdate()
                .SelectedIndex = 0
            End With


            Me.ActiveControl = cmbStyleSelect
            cmbStyleSelect.SelectAll()

        Catch ex As Exception
            ' Any failure here, including a failed write, shows the message and hides the form
            ' with RetCd at Pc_Error.
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RetCd = Pc_Error
            Me.Hide()
        End Try

    End Sub


#End Region

#Region "その他関数等"

    ''' <summary>
    ''' Sets the start-up state: window centred and titled, error label cleared, and mode "0".
    ''' KeyPreview is turned on so that SetupForm_KeyDown receives keys before the focused control.
    ''' </summary>
    Public Sub InitForm()

        Me.StartPosition = FormStartPosition.CenterScreen

        Me.Text = "『宛名くんPlus』 データ様式設定"
        cmbStyleSelect.Text = String.Empty
        txtItem1.Text = String.Empty

        lblErr.Text = String.Empty

        Pv_Mode = "0"

        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Switches which controls are available for a mode. "0" enables Back, the combo box and Edit,
    ''' and disables the name box, every column box, Cancel, Delete and Register; any other value
    ''' does the reverse. Both branches then reset the name and column boxes to a white background.
    ''' </summary>
    Private Sub ClearControls(ByVal mode As String)

        Try
            If mode = "0" Then
                btnBack.Enabled = True
                btnBack.BackColor = Color.Magenta
                cmbStyleSelect.Enabled = True
                btnEdit.Enabled = True
                btnEdit.BackColor = Color.Lime
                txtStyleName.Enabled = False
                txtItem0.Enabled = False
                txtItem1.Enabled = False
                txtItem2.Enabled = False
                txtItem3.Enabled = False
                txtItem4.Enabled = False
                txtItem5.Enabled = False
                txtItem6.Enabled = False
                txtItem7.Enabled = False
                txtItem8.Enabled = False
                txtItem9.Enabled = False
                btnCansel.ForeColor = Color.DarkGray
                btnCansel.Enabled = False
                btnDelete.ForeColor = Color.DarkGray
                btnDelete.Enabled = False
                btnRegist.ForeColor = Color.DarkGray
                btnRegist.Enabled = False
                ' With AutoCheck off, clicks cannot toggle the column-form check box in selection
                ' mode. Code can still set Checked, as Edit does before switching modes.
                cbxItem.AutoCheck = False
            Else
                btnBack.Enabled = False
                btnBack.BackColor = Color.Thistle
                cmbStyleSelect.Enabled = False
                btnEdit.Enabled = False
                btnEdit.BackColor = Color.LightGreen
                txtStyleName.Enabled = True
                txtItem0.Enabled = True
                txtItem1.Enabled = True
                txtItem2.Enabled = True
                txtItem3.Enabled = True
                txtItem4.Enabled = True
                txtItem5.Enabled = True
                txtItem6.Enabled = True
                txtItem7.Enabled = True
                txtItem8.Enabled = True
                txtItem9.Enabled = True
                btnCansel.Enabled = True
                btnCansel.ForeColor = Color.Black
                btnDelete.Enabled = True
                btnDelete.ForeColor = Color.Black
                btnRegist.Enabled = True
                btnRegist.ForeColor = Color.Black
                cbxItem.AutoCheck = True
            End If

            txtStyleName.BackColor = Color.White
            txtItem0.BackColor = Color.White
            txtItem1.BackColor = Color.White
            txtItem2.BackColor = Color.White
            txtItem3.BackColor = Color.White
            txtItem4.BackColor = Color.White
            txtItem5.BackColor = Color.White
            txtItem6.BackColor = Color.White
            txtItem7.BackColor = Color.White
            txtItem8.BackColor = Color.White
            txtItem9.BackColor = Color.White

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Empties only the name box and the ten column boxes; colours, lblErr and the check box are
    ''' left as they are.
    ''' </summary>
    Public Sub FormClear()

        txtStyleName.Text = String.Empty
        txtItem0.Text = String.Empty
        txtItem1.Text = String.Empty
        txtItem2.Text = String.Empty
        txtItem3.Text = String.Empty
        txtItem4.Text = String.Empty
        txtItem5.Text = String.Empty
        txtItem6.Text = String.Empty
        txtItem7.Text = String.Empty
        txtItem8.Text = String.Empty
        txtItem9.Text = String.Empty

    End Sub

    ''' <summary>
    ''' Checks the ten column boxes as a set and returns True only if every check passes. In order:
    ''' boxes holding "0", "00" or "000" are blanked, at least one box must be filled, each
    ''' non-numeric entry must give a positive ColAlpToNum, and no two filled entries may have the
    ''' same numeric value. On failure it marks boxes magenta, writes lblErr and returns False;
    ''' exceptions are rethrown.
    ''' </summary>
    Private Function ColmunCheck() As Boolean
        Dim tmpRetCd As Boolean = False
        Try
            ' Zero written with one to three digits counts as no column, so it is blanked before
            ' boxes are counted and compared.
            If txtItem0.Text = "0" Or txtItem0.Text = "00" Or txtItem0.Text = "000" Then txtItem0.Text = String.Empty
            If txtItem1.Text = "0" Or txtItem1.Text = "00" Or txtItem1.Text = "000" Then txtItem1.Text = String.Empty
            If txtItem2.Text = "0" Or txtItem2.Text = "00" Or txtItem2.Text = "000" Then txtItem2.Text = String.Empty
            If txtItem3.Text = "0" Or txtItem3.Text = "00" Or txtItem3.Text = "000" Then txtItem3.Text = String.Empty
            If txtItem4.Text = "0" Or txtItem4.Text = "00" Or txtItem4.Text = "000" Then txtItem4.Text = String.Empty
            If txtItem5.Text = "0" Or txtItem5.Text = "00" Or txtItem5.Text = "000" Then txtItem5.Text = String.Empty
            If txtItem6.Text = "0" Or txtItem6.Text = "00" Or txtItem6.Text = "000" Then txtItem6.Text = String.Empty
            If txtItem7.Text = "0" Or txtItem7.Text = "00" Or txtItem7.Text = "000" Then txtItem7.Text = String.Empty
            If txtItem8.Text = "0" Or txtItem8.Text = "00" Or txtItem8.Text = "000" Then txtItem8.Text = String.Empty
            If txtItem9.Text = "0" Or txtItem9.Text = "00" Or txtItem9.Text = "000" Then txtItem9.Text = String.Empty

            ' カラム（列）位置未入力のエラーチェック
            Dim tmpIntCount As Integer = 0
            If Trim(txtItem0.Text) <> String.Empty Then
                tmpIntCount += 1
            End If
            If Trim(txtItem1.Text) <> String.Empty Then
                tmpIntCount += 1
            End If
            If Trim(txtItem2.Text) <> String.Empty Then
                tmpIntCount += 1
            End If
            If Trim(txtItem3.Text) <> String.Empty Then
                tmpIntCount += 1
            End If
            If Trim(txtItem4.Text) <> String.Empty Then
                tmpIntCount += 1
            End If
            If Trim(txtItem5.Text) <> String.Empty Then
                tmpIntCount += 1
            End If
            If Trim(txtItem6.Text) <> String.Empty Then
                tmpIntCount += 1
            End If
            If Trim(txtItem7.Text) <> String.Empty Then
                tmpIntCount += 1
            End If
            If Trim(txtItem8.Text) <> String.Empty Then
                tmpIntCount += 1
            End If
            If Trim(txtItem9.Text) <> String.Empty Then
                tmpIntCount += 1
            End If

            ' If no box is filled, all ten boxes are marked and the check fails.
            If tmpIntCount = 0 Then
                txtItem0.BackColor = Color.Magenta
                txtItem1.BackColor = Color.Magenta
                txtItem2.BackColor = Color.Magenta
                txtItem3.BackColor = Color.Magenta
                txtItem4.BackColor = Color.Magenta
                txtItem5.BackColor = Color.Magenta
                txtItem6.BackColor = Color.Magenta
                txtItem7.BackColor = Color.Magenta
                txtItem8.BackColor = Color.Magenta
                txtItem9.BackColor = Color.Magenta
                lblErr.Text = "カラム（列）の位置を入力してください。"
                Exit Function
            End If

            ' tmpItem holds one comparable value per box: empty for a blank box, the ColAlpToNum
            ' number for column text, or the digits as typed.
            Dim tmpItem(9) As String
            For i As Integer = 0 To 9
                tmpItem(i) = String.Empty
            Next

            ' Entries accepted by IsNumeric pass unchanged. Other text must give ColAlpToNum a
            ' positive result, or the box is marked and checking stops there, so only the first
            ' bad box in order 0 to 9 is reported.
            If txtItem0.Text <> String.Empty Then
                If WelratorFunc.IsNumeric(txtItem0.Text) = False Then
                    If WelratorFunc.ColAlpToNum(txtItem0.Text) <= 0 Then
                        txtItem0.BackColor = Color.Magenta
                        Me.ActiveControl = txtItem0
                        txtItem0.SelectAll()
                        lblErr.Text = "カラム（列）位置がEXCELの列記号ではありません。"
                        Exit Function
                    Else
                        tmpItem(0) = WelratorFunc.ColAlpToNum(txtItem0.Text).ToString()
                    End If
                Else
                    tmpItem(0) = txtItem0.Text
                End If
            End If

            If txtItem1.Text <> String.Empty Then
                If WelratorFunc.IsNumeric(txtItem1.Text) = False Then
                    If WelratorFunc.ColAlpToNum(txtItem1.Text) <= 0 Then
                        txtItem1.BackColor = Color.Magenta
                        Me.ActiveControl = txtItem1
                        txtItem1.SelectAll()
                        lblErr.Text = "カラム（列）位置がEXCELの列記号ではありません。"
                        Exit Function
                    Else
                        tmpItem(1) = WelratorFunc.ColAlpToNum(txtItem1.Text).ToString()
                    End If
                Else
                    tmpItem(1) = txtItem1.Text
                End If
            End If

            If txtItem2.Text <> String.Empty Then
                If WelratorFunc.IsNumeric(txtItem2.Text) = False Then
                    If WelratorFunc.ColAlpToNum(txtItem2.Text) <= 0 Then
                        txtItem2.BackColor = Color.Magenta
                        Me.ActiveControl = txtItem2
                        txtItem2.SelectAll()
                        lblErr.Text = "カラム（列）位置がEXCELの列記号ではありません。"
                        Exit Function
                    Else
                        tmpItem(2) = WelratorFunc.ColAlpToNum(txtItem2.Text).ToString()
                    End If
                Else
                    tmpItem(2) = txtItem2.Text
                End If
            End If

            If txtItem3.Text <> String.Empty Then
                If WelratorFunc.IsNumeric(txtItem3.Text) = False Then
                    If WelratorFunc.ColAlpToNum(txtItem3.Text) <= 0 Then
                        txtItem3.BackColor = Color.Magenta
                        Me.ActiveControl = txtItem3
                        txtItem3.SelectAll()
                        lblErr.Text = "カラム（列）位置がEXCELの列記号ではありません。"
                        Exit Function
                    Else
                        tmpItem(3) = WelratorFunc.ColAlpToNum(txtItem3.Text).ToString()
                    End If
                Else
                    tmpItem(3) = txtItem3.Text
                End If
            End If

            If txtItem4.Text <> String.Empty Then
                If WelratorFunc.IsNumeric(txtItem4.Text) = False Then
                    If WelratorFunc.ColAlpToNum(txtItem4.Text) <= 0 Then
                        txtItem4.BackColor = Color.Magenta
                        Me.ActiveControl = txtItem4
                        txtItem4.SelectAll()
                        lblErr.Text = "カラム（列）位置がEXCELの列記号ではありません。"
                        Exit Function
                    Else
                        tmpItem(4) = WelratorFunc.ColAlpToNum(txtItem4.Text).ToString()
                    End If
                Else
                    tmpItem(4) = txtItem4.Text
                End If
            End If

            If txtItem5.Text <> String.Empty Then
                If WelratorFunc.IsNumeric(txtItem5.Text) = False Then
                    If WelratorFunc.ColAlpToNum(txtItem5.Text) <= 0 Then
                        txtItem5.BackColor = Color.Magenta
                        Me.ActiveControl = txtItem5
                        txtItem5.SelectAll()
                        lblErr.Text = "カラム（列）位置がEXCELの列記号ではありません。"
                        Exit Function
                    Else
                        tmpItem(5) = WelratorFunc.ColAlpToNum(txtItem5.Text).ToString()
                    End If
                Else
                    tmpItem(5) = txtItem5.Text
                End If
            End If

            If txtItem6.Text <> String.Empty Then
                If WelratorFunc.IsNumeric(txtItem6.Text) = False Then
                    If WelratorFunc.ColAlpToNum(txtItem6.Text) <= 0 Then
                        txtItem6.BackColor = Color.Magenta
                        Me.ActiveControl = txtItem6
                        txtItem6.SelectAll()
                        lblErr.Text = "カラム（列）位置がEXCELの列記号ではありません。"
                        Exit Function
                    Else
                        tmpItem(6) = WelratorFunc.ColAlpToNum(txtItem6.Text).ToString()
                    End If
                Else
                    tmpItem(6) = txtItem6.Text
                End If
            End If

            If txtItem7.Text <> String.Empty Then
                If WelratorFunc.IsNumeric(txtItem7.Text) = False Then
                    If WelratorFunc.ColAlpToNum(txtItem7.Text) <= 0 Then
                        txtItem7.BackColor = Color.Magenta
                        Me.ActiveControl = txtItem7
                        txtItem7.SelectAll()
                        lblErr.Text = "カラム（列）位置がEXCELの列記号ではありません。"
                        Exit Function
                    Else
                        tmpItem(7) = WelratorFunc.ColAlpToNum(txtItem7.Text).ToString()
                    End If
                Else
                    tmpItem(7) = txtItem7.Text
                End If
            End If

            If txtItem8.Text <> String.Empty Then
                If WelratorFunc.IsNumeric(txtItem8.Text) = False Then
                    If WelratorFunc.ColAlpToNum(txtItem8.Text) <= 0 Then
                        txtItem8.BackColor = Color.Magenta
                        Me.ActiveControl = txtItem8
                        txtItem8.SelectAll()
                        lblErr.Text = "カラム（列）位置がEXCELの列記号ではありません。"
                        Exit Function
                    Else
                        tmpItem(8) = WelratorFunc.ColAlpToNum(txtItem8.Text).ToString()

                    End If
                Else
                    tmpItem(8) = txtItem8.Text
                End If
            End If

            If txtItem9.Text <> String.Empty Then
                If WelratorFunc.IsNumeric(txtItem9.Text) = False Then
                    If WelratorFunc.ColAlpToNum(txtItem9.Text) <= 0 Then
                        txtItem9.BackColor = Color.Magenta
                        Me.ActiveControl = txtItem9
                        txtItem9.SelectAll()
                        lblErr.Text = "カラム（列）位置がEXCELの列記号ではありません。"
                        Exit Function
                    Else
                        tmpItem(9) = WelratorFunc.ColAlpToNum(txtItem9.Text).ToString()
                    End If
                Else
                    tmpItem(9) = txtItem9.Text
                End If
            End If

            ' カラム（列）位置重複のエラーチェック
            Dim flgErr As Boolean = False
            ' tmpErr marks every box that takes part in at least one duplicate pair.
            Dim tmpErr(9) As String

            For i As Integer = 0 To 9
                tmpErr(i) = String.Empty
            Next

            ' Every pair (i, j) with i < j is compared once, by number, so "01" and "1" clash. An
            ' empty entry never matches a filled one, so blank boxes are never flagged. All boxes
            ' in a clash are marked, not just the second.
            For i As Integer = 0 To 8
                For j As Integer = (i + 1) To 9
                    If tmpItem(i) <> String.Empty Then
                        ' Val compares the values as numbers. For example, boxes 2, 5 and 7
                        ' holding "4", "04" and "4" all get "Err", because each of the pairs
                        ' (2,5), (2,7) and (5,7) matches.
                        If Val(tmpItem(i)) = Val(tmpItem(j)) Then
                            flgErr = True
                            tmpErr(i) = "Err"
                            tmpErr(j) = "Err"
                        End If
                    End If
                Next
            Next


            ' All marked boxes are coloured together, and then the function fails with a single
            ' message.
            If flgErr = True Then
                If tmpErr(0) = "Err" Then
                    txtItem0.BackColor = Color.Magenta
                End If
                If tmpErr(1) = "Err" Then
                    txtItem1.BackColor = Color.Magenta
                End If
                If tmpErr(2) = "Err" Then
                    txtItem2.BackColor = Color.Magenta
                End If
                If tmpErr(3) = "Err" Then
                    txtItem3.BackColor = Color.Magenta
                End If
                If tmpErr(4) = "Err" Then
                    txtItem4.BackColor = Color.Magenta
                End If
                If tmpErr(5) = "Err" Then
                    txtItem5.BackColor = Color.Magenta
                End If
                If tmpErr(6) = "Err" Then
                    txtItem6.BackColor = Color.Magenta
                End If
                If tmpErr(7) = "Err" Then
                    txtItem7.BackColor = Color.Magenta
                End If
                If tmpErr(8) = "Err" Then
                    txtItem8.BackColor = Color.Magenta
                End If
                If tmpErr(9) = "Err" Then
                    txtItem9.BackColor = Color.Magenta
                End If

                lblErr.Text = "カラム（列）位置が重複しています。"
                Exit Function
            End If

            ' Reached only when every check above has passed.
            tmpRetCd = True

        Catch ex As Exception
            '呼び出し元にスロー
            Throw
        End Try

        Return tmpRetCd
    End Function
#End Region

End Class
