'The draw history of kx5.mdb, a table for each lottery: the issue number (qihao, the key) and the
'drawn numbers as text in the "01 02 03 07 08" form (haoma). The Jet engine can't be had under Mono,
'so kx5.mdb is an SQLite file and Mono.Data.Sqlite does the work of OleDb.
Partial Public Class kx5DataSet
    Inherits DataSet
    ''' <summary>
    ''' Each initializer calls AddTable while the dataset is being constructed, in declaration
    ''' order, so Tables holds these thirteen tables in this order; the tests compare it with Names
    ''' and with the order of F_dbTb.
    ''' </summary>
    Public ReadOnly Property k155 As DataTable = AddTable("k155")
    Public ReadOnly Property ksh As DataTable = AddTable("ksh")
    Public ReadOnly Property kgd As DataTable = AddTable("kgd")
    Public ReadOnly Property kjs As DataTable = AddTable("kjs")
    Public ReadOnly Property kjx As DataTable = AddTable("kjx")
    Public ReadOnly Property ksd As DataTable = AddTable("ksd")
    Public ReadOnly Property kbj As DataTable = AddTable("kbj")
    Public ReadOnly Property ktj As DataTable = AddTable("ktj")
    Public ReadOnly Property khb As DataTable = AddTable("khb")
    Public ReadOnly Property ksx As DataTable = AddTable("ksx")
    Public ReadOnly Property kgx As DataTable = AddTable("kgx")
    Public ReadOnly Property kln As DataTable = AddTable("kln")
    Public ReadOnly Property khebei As DataTable = AddTable("khebei")
    ''' <summary>
    ''' Both columns are strings and qihao is the primary key, so Rows.Find("2") looks an issue up
    ''' by its text, and adding a second row for an issue already present throws
    ''' ConstraintException.
    ''' </summary>
    Private Function AddTable(ByVal name As String) As DataTable
        Dim t As DataTable = Tables.Add(name)
        t.PrimaryKey = {t.Columns.Add("qihao", GetType(String))}
        t.Columns.Add("haoma", GetType(String))
        Return t
    End Function
End Class

Namespace kx5DataSetTableAdapters
    'Fills a table of kx5DataSet from the table of kx5.mdb that its class is named after, and writes
    'the table's changes back.
    Public MustInherit Class kx5TableAdapter
        ''' <summary>
        ''' Derived from the runtime class name, e.g. kgdTableAdapter gives "kgd"; the same name
        ''' picks the SQLite table in Adapter and the dataset table in UpdateAll, so a subclass must
        ''' be named after its table plus "TableAdapter".
        ''' </summary>
        Friend ReadOnly TableName As String = Me.GetType.Name.Replace("TableAdapter", "")
        Public Property ClearBeforeFill As Boolean
        ''' <summary>
        ''' A fresh adapter is built for every Fill and Update and reads the connection string from
        ''' My.Settings at that moment, so a changed setting, as the tests make, holds from the next
        ''' call.
        ''' </summary>
        Private Function Adapter() As Mono.Data.Sqlite.SqliteDataAdapter
            Dim da As New Mono.Data.Sqlite.SqliteDataAdapter("SELECT qihao, haoma FROM " & TableName, My.Settings.kx5ConnectionString)
            Dim builder As New Mono.Data.Sqlite.SqliteCommandBuilder(da) 'gives da its INSERT, UPDATE and DELETE, with parameters
            Return da
        End Function
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            ' Without clearing, Fill loads onto the rows already there; with qihao as key, a row
            ' whose issue already exists is refreshed rather than added twice.
            If ClearBeforeFill Then dataTable.Clear()
            Return Adapter().Fill(dataTable)
        End Function
        ''' <summary>
        ''' The adapter sends INSERT, UPDATE or DELETE for each row according to its RowState,
        ''' accepts the row's changes once written, and returns the number of rows affected.
        ''' </summary>
        Friend Function Update(ByVal dataRows() As DataRow) As Integer
            Return Adapter().Update(dataRows)
        End Function
    End Class
    ''' <summary>
    ''' Each subclass adds nothing but its name, which sets TableName.
    ''' </summary>
    Public Class k155TableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class kshTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class kgdTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class kjsTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class kjxTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class ksdTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class kbjTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class ktjTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class khbTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class ksxTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class kgxTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class klnTableAdapter
        Inherits kx5TableAdapter
    End Class
    Public Class khebeiTableAdapter
        Inherits kx5TableAdapter
    End Class

    Public Class TableAdapterManager
        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
        End Enum
        Public Property UpdateOrder As UpdateOrderOption
        Public Property BackupDataSetBeforeUpdate As Boolean
        Public Property k155TableAdapter As k155TableAdapter
        Public Property kshTableAdapter As kshTableAdapter
        Public Property kgdTableAdapter As kgdTableAdapter
        Public Property kjsTableAdapter As kjsTableAdapter
        Public Property kjxTableAdapter As kjxTableAdapter
        Public Property ksdTableAdapter As ksdTableAdapter
        Public Property kbjTableAdapter As kbjTableAdapter
        Public Property ktjTableAdapter As ktjTableAdapter
        Public Property khbTableAdapter As khbTableAdapter
        Public Property ksxTableAdapter As ksxTableAdapter
        Public Property kgxTableAdapter As kgxTableAdapter
        Public Property klnTableAdapter As klnTableAdapter
        Public Property khebeiTableAdapter As khebeiTableAdapter
        'Writes the added, then the changed, then the deleted rows of each table that has an adapter.
        Public Function UpdateAll(ByVal dataSet As kx5DataSet) As Integer
            Dim adapters() As kx5TableAdapter = {k155TableAdapter, kshTableAdapter, kgdTableAdapter, kjsTableAdapter, kjxTableAdapter, ksdTableAdapter, kbjTableAdapter, ktjTableAdapter, khbTableAdapter, ksxTableAdapter, kgxTableAdapter, klnTableAdapter, khebeiTableAdapter}
            Dim count As Integer = 0
            ' Added rows go first, then modified, then deleted, each pass running over all
            ' adapters; e.g. with issue 3 added, issue 1 edited and issue 2 deleted in one table,
            ' that table gets an INSERT, an UPDATE and a DELETE and adds 3 to count.
            For Each state In {DataViewRowState.Added, DataViewRowState.ModifiedCurrent, DataViewRowState.Deleted}
                For Each ta In adapters
                    ' Adapters left Nothing are skipped, so only tables whose adapter property was
                    ' set are written; the array order fixes the order of tables within each pass.
                    If ta IsNot Nothing Then count += ta.Update(dataSet.Tables(ta.TableName).Select("", "", state))
                Next
            Next
            Return count
        End Function
    End Class
End Namespace
