''' <summary>
''' Messages of SendMail: one DataTable2 row per recipient, with the tokens already replaced.
''' </summary>
Partial Public Class DataSet2
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Created once in the constructor and added to Tables, so DataTable2 and Tables("DataTable2")
    ''' return the same object.
    ''' </summary>
    Private ReadOnly tableDataTable2 As DataTable2DataTable

    Public Sub New()
        Me.DataSetName = "DataSet2"
        Me.tableDataTable2 = New DataTable2DataTable
        Me.Tables.Add(Me.tableDataTable2)
    End Sub

    Public ReadOnly Property DataTable2() As DataTable2DataTable
        Get
            Return Me.tableDataTable2
        End Get
    End Property

    Partial Public Class DataTable2DataTable
        Inherits System.Data.DataTable

        Public Sub New()
            MyBase.New("DataTable2")
            ' The array order sets the positions: メールアドレス at 0, 件名 at 1 and 本文 at 2, all String.
            For Each ColName As String In New String() {"メールアドレス", "件名", "本文"}
                Me.Columns.Add(ColName, GetType(String))
            Next
        End Sub

        ''' <summary>
        ''' Together with NewRowFromBuilder below, this makes the table's NewRow return
        ''' DataTable2Row objects.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(DataTable2Row)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New DataTable2Row(builder)
        End Function
    End Class

    Partial Public Class DataTable2Row
        Inherits System.Data.DataRow

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

End Class
