''' <summary>
''' Typed dataset of the PRINTERS table in ORDERS.mdb: row ID 1 holds the chosen printer.
''' </summary>
Partial Public Class ORDERSDataSet1
    Inherits DataSet

    ''' <summary>
    ''' The table is made before the constructor body, which registers this instance in Tables.
    ''' </summary>
    Public ReadOnly Property PRINTERS As New PRINTERSDataTable()

    Public Sub New()
        Tables.Add(PRINTERS)
    End Sub

    Public Class PRINTERSDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("PRINTERS")
            Columns.Add("ID", GetType(Integer))
            ' Same order as the SELECT in PRINTERSTableAdapter.Fill, since rows are added by
            ' position.
            Columns.Add("PRINTER", GetType(String))
        End Sub
    End Class
End Class

Namespace ORDERSDataSet1TableAdapters
    Public Class PRINTERSTableAdapter
        Inherits System.ComponentModel.Component

        Public Property ClearBeforeFill As Boolean

        Public Function Fill(dataTable As ORDERSDataSet1.PRINTERSDataTable) As Integer
            ' Appends to the table unless ClearBeforeFill is set.
            Return TableAdapterFill.Fill(dataTable, "SELECT ID, PRINTER FROM PRINTERS", ClearBeforeFill)
        End Function
    End Class
End Namespace
