''' <summary>
''' Version screen: shows the product, its version and the current customer, and registers a
''' licence code. MainForm rereads the customer information after the form hides itself.
''' </summary>
Public Class VerForm

#Region "変数等"

    ''' <summary>
    ''' Kept for the caller; MainForm passes "0".
    ''' </summary>
    Private _ProcKbn As String
    Public Property ProcKbn() As String
        Get
            Return _ProcKbn
        End Get
        Set(ByVal value As String)
            _ProcKbn = value
        End Set
    End Property

#End Region

    Private Sub VerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim tmpCode As String = String.Empty
        Dim tmpName As String = String.Empty
        Dim tmpLicenceCount As Integer
        Dim tmpUsedLimit As String = String.Empty

        lblVersion.Text = WelratorConst.Version
        If WelratorFunc.GetCustomerInfo(tmpCode, tmpName, tmpLicenceCount, tmpUsedLimit) Then
            lblCustomer.Text = tmpName
        Else
            lblCustomer.Text = "無料版（一部制限付き）"
        End If
        lblErr.Text = String.Empty
        Me.ActiveControl = txtCode

    End Sub

    ''' <summary>
    ''' A code that WelratorLicense.CodeCheck does not accept changes nothing. An accepted code
    ''' writes the customer file: licence count 1, and a usage limit 30 days from today for
    ''' edition 1 (the 30-day edition), else 29991231.
    ''' </summary>
    Private Sub btnRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegist.Click

        Try
            txtCode.BackColor = Color.White
            lblErr.Text = String.Empty

            Dim tmpEdition As Integer = WelratorLicense.CodeCheck(Trim(txtCode.Text))
            If tmpEdition = 0 Then
                txtCode.BackColor = Color.Magenta
                Me.ActiveControl = txtCode
                txtCode.SelectAll()
                lblErr.Text = "ライセンスコードが正しくありません。"
                Exit Sub
            End If

            Dim tmpUsedLimit As String = "29991231"
            If tmpEdition = 1 Then
                tmpUsedLimit = Date.Today.AddDays(30).ToString("yyyyMMdd")
            End If

            Dim tmpTable As New System.Data.DataTable("Style_Sheet")
            For Each tmpCol As String In New String() {"CustomerCode", "CustomerName", "LicenceCount", "UsedLimit"}
                tmpTable.Columns.Add(tmpCol, GetType(String))
            Next
            tmpTable.Rows.Add(Trim(txtCode.Text), Trim(txtName.Text), "1", tmpUsedLimit)

            Dim tmpDataSet As New System.Data.DataSet("Style_Book")
            tmpDataSet.Tables.Add(tmpTable)
            tmpDataSet.WriteXml(WelratorFunc.GetBasePath() & "\" & WelratorConst.CustomerXml)

            MessageBox.Show("ライセンスを登録しました。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Hide()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Hide()
        End Try

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        Me.Hide()

    End Sub

End Class
