''' <summary>
''' Recipients of SendMail: one DataTable1 row per grid row. Positions 0 to 7 hold grid columns 1
''' to 8, positions 8 and 9 are spare, position 10 holds the mail address.
''' </summary>
Partial Public Class DataSet1
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Created once in the constructor and added to Tables, so DataTable1 and Tables("DataTable1")
    ''' return the same object.
    ''' </summary>
    Private ReadOnly tableDataTable1 As DataTable1DataTable

    Public Sub New()
        Me.DataSetName = "DataSet1"
        Me.tableDataTable1 = New DataTable1DataTable
        Me.Tables.Add(Me.tableDataTable1)
    End Sub

    Public ReadOnly Property DataTable1() As DataTable1DataTable
        Get
            Return Me.tableDataTable1
        End Get
    End Property

    Partial Public Class DataTable1DataTable
        Inherits System.Data.DataTable

        Public Sub New()
            MyBase.New("DataTable1")
            ' The array order sets the column positions: 郵便番号 at 0 through 備考 at 7, the two 予備
            ' columns at 8 and 9, and メールアドレス at 10. Every column holds String.
            For Each ColName As String In New String() {"郵便番号", "住所１", "住所２", "住所３", "宛名１", "宛名２", "宛名３", "備考", "予備１", "予備２", "メールアドレス"}
                Me.Columns.Add(ColName, GetType(String))
            Next
        End Sub

        ''' <summary>
        ''' Together with NewRowFromBuilder below, this makes the table's NewRow return
        ''' DataTable1Row objects.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(DataTable1Row)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New DataTable1Row(builder)
        End Function
    End Class

    Partial Public Class DataTable1Row
        Inherits System.Data.DataRow

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

End Class
