''' <summary>
''' Typed dataset of the ORDERS table in ORDERS.mdb, the orders shown in Form1's grid.
''' </summary>
Partial Public Class ORDERSDataSet
    Inherits DataSet

    ''' <summary>
    ''' The table is made when the dataset is, before the constructor body runs, so the constructor
    ''' can add this same instance to Tables.
    ''' </summary>
    Public ReadOnly Property ORDERS As New ORDERSDataTable()

    Public Sub New()
        Tables.Add(ORDERS)
    End Sub

    Public Class ORDERSDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("ORDERS")
            ' The column order must match the SELECT in ORDERSTableAdapter.Fill, because
            ' TableAdapterFill adds each row's values by position. TOTAL and DATE_TIME hold text,
            ' as read.
            Columns.Add("ID", GetType(Integer))
            Columns.Add("ORDER_ID", GetType(Integer))
            Columns.Add("CLIENT", GetType(String))
            Columns.Add("TOTAL", GetType(String))
            Columns.Add("DATE_TIME", GetType(String))
            Columns.Add("TYPE", GetType(String))
        End Sub

        ''' <summary>
        ''' Form1's row count, which the tests wait on.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property
    End Class
End Class

Namespace ORDERSDataSetTableAdapters
    Public Class ORDERSTableAdapter
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' When False, Fill adds to the rows already there, so a second Fill repeats every order.
        ''' </summary>
        Public Property ClearBeforeFill As Boolean

        Public Function Fill(dataTable As ORDERSDataSet.ORDERSDataTable) As Integer
            Return TableAdapterFill.Fill(dataTable, "SELECT ID, ORDER_ID, CLIENT, TOTAL, DATE_TIME, [TYPE] FROM ORDERS", ClearBeforeFill)
        End Function
    End Class
End Namespace

Friend Module TableAdapterFill
    ''' <summary>
    ''' Reads the rows of sql from ORDERS.mdb into table, as the adapters' Fill does.
    ''' </summary>
    Function Fill(table As DataTable, sql As String, clear As Boolean) As Integer
        If clear Then table.Clear()
        Using conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\ORDERS.mdb;Persist Security Info=True")
            conn.Open()
            ' GetValues fills values in the SELECT's column order, and Rows.Add puts them in the
            ' table's columns by position. A value the column type cannot take makes Rows.Add
            ' throw.
            Using cmd As New OleDb.OleDbCommand(sql, conn), reader = cmd.ExecuteReader()
                Dim count = 0
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    table.Rows.Add(values)
                    count += 1
                End While
                ' Returning inside the Usings still disposes the reader, the command and the
                ' connection first. count is only the rows read now, not the table's total.
                Return count
            End Using
        End Using
    End Function
End Module
