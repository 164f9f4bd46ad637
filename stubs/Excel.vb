' Stand-in for Microsoft Excel's automation objects, which are not on this machine. It holds only
' the members that MainForm.xlsGridSet and MainForm.MakeAddressBook call through
' CreateObject("Excel.Application"), and reads and writes the .xls and .xlsx files through NPOI.
' ATENAKUN.vbproj compiles it into the program where the build is not on Windows.
Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Global.Excel

    <System.Runtime.InteropServices.ProgId("Excel.Application")> _
    Public Class Application

        Public ReadOnly Property Workbooks() As New Workbooks
        Public Property DisplayAlerts() As Boolean = True
        Public Property EnableEvents() As Boolean = True
        Public Property Visible() As Boolean

        Public Sub Quit()
        End Sub

    End Class

    Public Class Workbooks

        Public Function Open(ByVal Filename As String) As Workbook
            Using Fs As New FileStream(Filename, FileMode.Open, FileAccess.Read)
                Return New Workbook(WorkbookFactory.Create(Fs))
            End Using
        End Function

    End Class

    Public Class Workbook

        Private ReadOnly Book As IWorkbook

        Friend Sub New(ByVal Book As IWorkbook)
            Me.Book = Book
        End Sub

        Public ReadOnly Property Sheets() As Sheets
            Get
                Return New Sheets(Book)
            End Get
        End Property

        Public ReadOnly Property Worksheets() As Sheets
            Get
                Return Me.Sheets
            End Get
        End Property

        Public Sub SaveAs(ByVal Filename As String)
            Using Fs As New FileStream(Filename, FileMode.Create, FileAccess.Write)
                Book.Write(Fs)
            End Using
        End Sub

        Public Sub Close()
        End Sub

    End Class

    Public Class Sheets

        Private ReadOnly Book As IWorkbook

        Friend Sub New(ByVal Book As IWorkbook)
            Me.Book = Book
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Book.NumberOfSheets
            End Get
        End Property

        ''' <summary>
        ''' A sheet by its 1-based position or by its name.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    Return New Worksheet(Book.GetSheet(CStr(Index)))
                End If
                Return New Worksheet(Book.GetSheetAt(CInt(Index) - 1))
            End Get
        End Property

    End Class

    Public Class Worksheet

        Private ReadOnly Sheet As ISheet

        Friend Sub New(ByVal Sheet As ISheet)
            Me.Sheet = Sheet
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return Sheet.SheetName
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal Row As Integer, ByVal Column As Integer) As Range
            Get
                Return New Range(Sheet, Row - 1, Column - 1)
            End Get
        End Property

        ''' <summary>
        ''' A whole row ("7:7") or one cell ("B7").
        ''' </summary>
        Public ReadOnly Property Range(ByVal Address As String) As Range
            Get
                If Address.Contains(":") Then
                    Return New Range(Sheet, CInt(Address.Split(":"c)(0)) - 1, -1)
                End If
                Dim Ref As New CellReference(Address)
                Return New Range(Sheet, Ref.Row, Ref.Col)
            End Get
        End Property

        Public ReadOnly Property PageSetup() As PageSetup
            Get
                Return New PageSetup(Sheet)
            End Get
        End Property

    End Class

    Public Class PageSetup

        Private ReadOnly Sheet As ISheet

        Friend Sub New(ByVal Sheet As ISheet)
            Me.Sheet = Sheet
        End Sub

        Public WriteOnly Property RightHeader() As String
            Set(ByVal value As String)
                Sheet.Header.Right = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One cell, or a whole row when Column is -1 (0-based indexes).
    ''' </summary>
    Public Class Range

        ''' <summary>
        ''' The row that the last Copy took, as Excel's clipboard.
        ''' </summary>
        Private Shared CopiedSheet As ISheet
        Private Shared CopiedRow As Integer

        Private ReadOnly Sheet As ISheet
        Private ReadOnly Row As Integer
        Private ReadOnly Column As Integer

        Friend Sub New(ByVal Sheet As ISheet, ByVal Row As Integer, ByVal Column As Integer)
            Me.Sheet = Sheet
            Me.Row = Row
            Me.Column = Column
        End Sub

        ''' <summary>
        ''' Nothing for an empty cell. A value set with a leading apostrophe is stored as text
        ''' without it; other text that reads as a number is stored as a number.
        ''' </summary>
        Public Property Value() As Object
            Get
                Dim XRow As IRow = Sheet.GetRow(Row)
                If XRow Is Nothing OrElse XRow.GetCell(Column) Is Nothing Then
                    Return Nothing
                End If
                Dim XCell As ICell = XRow.GetCell(Column)
                Dim XType As CellType = XCell.CellType
                If XType = CellType.Formula Then
                    XType = XCell.CachedFormulaResultType
                End If
                Select Case XType
                    Case CellType.String
                        Return XCell.StringCellValue
                    Case CellType.Numeric
                        Return XCell.NumericCellValue
                    Case CellType.Boolean
                        Return XCell.BooleanCellValue
                    Case Else
                        Return Nothing
                End Select
            End Get
            Set(ByVal value As Object)
                Dim XRow As IRow = If(Sheet.GetRow(Row), Sheet.CreateRow(Row))
                Dim XCell As ICell = If(XRow.GetCell(Column), XRow.CreateCell(Column))
                Dim Text As String = Convert.ToString(value)
                Dim Num As Double
                If Text.StartsWith("'") Then
                    XCell.SetCellValue(Text.Substring(1))
                ElseIf Double.TryParse(Text, Num) Then
                    XCell.SetCellValue(Num)
                Else
                    XCell.SetCellValue(Text)
                End If
            End Set
        End Property

        Public Sub Copy()
            CopiedSheet = Sheet
            CopiedRow = Row
        End Sub

        ''' <summary>
        ''' Inserts a row here, pushing this row and those below down by one. After a Copy the new
        ''' row is a copy of the copied row, values and formats.
        ''' </summary>
        Public Sub Insert()
            If Row <= Sheet.LastRowNum Then
                Sheet.ShiftRows(Row, Sheet.LastRowNum, 1)
            End If
            Dim NewRow As IRow = Sheet.CreateRow(Row)
            If CopiedSheet IsNot Sheet Then
                Return
            End If

            If CopiedRow >= Row Then
                CopiedRow += 1
            End If
            Dim Source As IRow = Sheet.GetRow(CopiedRow)
            If Source Is Nothing Then
                Return
            End If
            NewRow.Height = Source.Height
            For Each SourceCell As ICell In Source.Cells
                Dim NewCell As ICell = NewRow.CreateCell(SourceCell.ColumnIndex)
                NewCell.CellStyle = SourceCell.CellStyle
                Select Case SourceCell.CellType
                    Case CellType.String
                        NewCell.SetCellValue(SourceCell.StringCellValue)
                    Case CellType.Numeric
                        NewCell.SetCellValue(SourceCell.NumericCellValue)
                    Case CellType.Boolean
                        NewCell.SetCellValue(SourceCell.BooleanCellValue)
                End Select
            Next
        End Sub

    End Class

End Namespace
