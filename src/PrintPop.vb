Imports System.Drawing.Printing

''' <summary>
''' Prints the address labels of the grid: one label per data row (only the selected rows when
''' SelMode), 2 columns by 6 rows on each A4 sheet. The caller reads RetCd after the form hides
''' itself.
''' </summary>
Public Class PrintPop

#Region "変数等"

    Private Pv_AtenaGrid As DataGridView
    Private Pv_SelMode As Boolean
    ''' <summary>
    ''' False for the free edition, which crosses out each label corner to corner.
    ''' </summary>
    Private Pv_PrintFlg As Boolean
    ''' <summary>
    ''' Rows of the current print job and the index of the next one to draw.
    ''' </summary>
    Private Pv_PrintRows As New ArrayList
    Private Pv_PrintPos As Integer

    Private Const Pc_OK As Integer = 0
    Private Const Pc_Cansel As Integer = 9
    Private Const Pc_Error As Integer = -1

    Private Const Pc_LabelCols As Integer = 2
    Private Const Pc_LabelRows As Integer = 6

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

    Public Sub New(ByVal AtenaGrid As DataGridView, ByVal SelMode As Boolean, ByVal PrintFlg As Boolean)

        InitializeComponent()

        RetCd = Pc_Error
        Pv_AtenaGrid = AtenaGrid
        Pv_SelMode = SelMode
        Pv_PrintFlg = PrintFlg

    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click

        Try
            ' Mono leaves the preview's controller on the document; 印刷 needs the one it had.
            Dim Controller As PrintController = PrintDocument1.PrintController
            PrintPreviewDialog1.ShowDialog()
            PrintDocument1.PrintController = Controller

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RetCd = Pc_Error
            Me.Hide()
        End Try

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        Try
            If PrintDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            PrintDocument1.Print()

            RetCd = Pc_OK
            Me.Hide()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RetCd = Pc_Error
            Me.Hide()
        End Try

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        RetCd = Pc_Cansel
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Collects the rows to print. The grid's last row is the new-row placeholder and is left out.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.BeginPrint

        Pv_PrintRows.Clear()
        For i As Integer = 0 To Pv_AtenaGrid.Rows.Count - 2
            If Pv_SelMode AndAlso Not Pv_AtenaGrid.Rows(i).Selected Then
                Continue For
            End If
            Pv_PrintRows.Add(Pv_AtenaGrid.Rows(i))
        Next
        Pv_PrintPos = 0

        PrintDocument1.DefaultPageSettings.PaperSize = New PaperSize("A4", 827, 1169)

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Drawn in points (PageBounds is in hundredths of an inch): Mono's printing places text in
        ' points whatever the page unit, and lines as the unit says.
        e.Graphics.PageUnit = GraphicsUnit.Point
        Dim LabelW As Single = e.PageBounds.Width * 0.72! / Pc_LabelCols
        Dim LabelH As Single = e.PageBounds.Height * 0.72! / Pc_LabelRows

        Using LabelFont As New Font("MS UI Gothic", 11.0!)
            Dim LineH As Single = LabelFont.GetHeight(e.Graphics)

            For Pos As Integer = 0 To Pc_LabelCols * Pc_LabelRows - 1
                If Pv_PrintPos >= Pv_PrintRows.Count Then
                    Exit For
                End If

                Dim Row As DataGridViewRow = Pv_PrintRows(Pv_PrintPos)
                Dim X As Single = (Pos Mod Pc_LabelCols) * LabelW
                Dim Y As Single = (Pos \ Pc_LabelCols) * LabelH

                ' 〒 and the postal code, then 住所１ to 住所３ and 宛名１ to 宛名３; empty fields are left out.
                Dim LineY As Single = Y + 15
                For cI As Integer = 1 To 7
                    Dim LineText As String = Convert.ToString(Row.Cells(cI).Value)
                    If LineText = String.Empty Then
                        Continue For
                    End If
                    If cI = 1 Then
                        LineText = "〒" & LineText
                    End If
                    e.Graphics.DrawString(LineText, LabelFont, Brushes.Black, X + 20, LineY)
                    LineY += LineH
                Next

                If Not Pv_PrintFlg Then
                    e.Graphics.DrawLine(Pens.Red, X, Y, X + LabelW, Y + LabelH)
                    e.Graphics.DrawLine(Pens.Red, X + LabelW, Y, X, Y + LabelH)
                End If

                Pv_PrintPos += 1
            Next
        End Using

        e.HasMorePages = Pv_PrintPos < Pv_PrintRows.Count

    End Sub

End Class
