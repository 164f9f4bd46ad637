Imports System.ComponentModel

''' <summary>
''' The address grid of MainForm: a DataGridView, with the differences of Mono's from Windows made
''' good, since MainForm relies on them: Mono adds a table row as soon as the current cell moves
''' into the new-row placeholder of a bound grid, but keeps no value typed there, raises no
''' RowsAdded for the rows that binding and the bound table add (MainForm renumbers the No column
''' there), and removes a bound row from the grid alone, leaving it in the table.
''' </summary>
Public Class DataGridViewEx
    Inherits System.Windows.Forms.DataGridView

    Private Pv_BindingList As IBindingList

    Protected Overrides Function CreateRowsInstance() As DataGridViewRowCollection
        Return New BoundRowCollection(Me)
    End Function

    Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
    End Sub

    ''' <summary>
    ''' An edit begun in the placeholder (typing into it) goes to a new row of the bound table, the
    ''' row that Windows adds at that point.
    ''' </summary>
    Public Overrides Function BeginEdit(ByVal selectAll As Boolean) As Boolean
        If Pv_BindingList IsNot Nothing AndAlso Me.CurrentCell IsNot Nothing AndAlso Me.CurrentCell.RowIndex = Me.NewRowIndex AndAlso Not Me.CurrentCell.ReadOnly Then
            Dim ColumnIndex As Integer = Me.CurrentCell.ColumnIndex
            Dim Table As DataTable = DirectCast(Pv_BindingList, DataView).Table
            Table.Rows.Add(Table.NewRow)
            Me.CurrentCell = Me.Item(ColumnIndex, Me.NewRowIndex - 1)
        End If
        Return MyBase.BeginEdit(selectAll)
    End Function

    Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
        MyBase.OnDataSourceChanged(e)

        If Pv_BindingList IsNot Nothing Then
            RemoveHandler Pv_BindingList.ListChanged, AddressOf BindingList_ListChanged
        End If
        Pv_BindingList = TryCast(ListBindingHelper.GetList(Me.DataSource, Me.DataMember), IBindingList)
        If Pv_BindingList IsNot Nothing Then
            AddHandler Pv_BindingList.ListChanged, AddressOf BindingList_ListChanged
        End If
        Me.OnRowsAdded(New DataGridViewRowsAddedEventArgs(0, Me.RowCount))
    End Sub

    Private Sub BindingList_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
        If e.ListChangedType = ListChangedType.ItemAdded Then
            Me.OnRowsAdded(New DataGridViewRowsAddedEventArgs(e.NewIndex, 1))
        End If
    End Sub

    Private Class BoundRowCollection
        Inherits DataGridViewRowCollection

        Public Sub New(ByVal Grid As DataGridView)
            MyBase.New(Grid)
        End Sub

        Public Overrides Sub Remove(ByVal dataGridViewRow As DataGridViewRow)
            Dim Item As DataRowView = TryCast(dataGridViewRow.DataBoundItem, DataRowView)
            If Item Is Nothing Then
                MyBase.Remove(dataGridViewRow)
            Else
                Item.Delete()
            End If
        End Sub
    End Class

End Class
