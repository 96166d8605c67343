Namespace Custom
    ''' <summary>
    ''' The table sent to a report template. Its rows skip columns the template lacks, so one missing field
    ''' does not stop the report.
    ''' </summary>
    Public Class DataTable
        Inherits System.Data.DataTable

        Default Public Overloads ReadOnly Property Item(ByVal rowIndex As Integer) As DataRow
            Get
                Return CType(Rows(rowIndex), DataRow)
            End Get
        End Property

        Protected Overrides Function GetRowType() As Type
            Return GetType(DataRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New DataRow(builder)
        End Function
    End Class

    Public Class DataRow
        Inherits System.Data.DataRow

        Protected Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>Nothing for, and no write to, a column the table lacks.</summary>
        Default Public Overloads Property Item(ByVal columnName As String) As Object
            Get
                If Not Table.Columns.Contains(columnName) Then Return Nothing
                Return MyBase.Item(columnName)
            End Get
            Set(ByVal value As Object)
                If Table.Columns.Contains(columnName) Then MyBase.Item(columnName) = value
            End Set
        End Property
    End Class
End Namespace
