'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("LocalizationStore")>  _
Partial Public Class LocalizationStore
    Inherits Global.System.Data.DataSet

    Private tableEntries As EntriesDataTable

    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    Public ReadOnly Property Entries() As EntriesDataTable
        Get
            Return Me.tableEntries
        End Get
    End Property

    Private Sub InitClass()
        Me.DataSetName = "LocalizationStore"
        Me.Prefix = ""
        Me.EnforceConstraints = true
        Me.tableEntries = New EntriesDataTable()
        MyBase.Tables.Add(Me.tableEntries)
    End Sub

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class EntriesDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnId As Global.System.Data.DataColumn

        Private columnDE As Global.System.Data.DataColumn

        Private columnEN As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New
            Me.TableName = "Entries"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Public ReadOnly Property IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnId
            End Get
        End Property

        Public ReadOnly Property DEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDE
            End Get
        End Property

        Public ReadOnly Property ENColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEN
            End Get
        End Property

        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            Me.columnId = New Global.System.Data.DataColumn("Id", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnId)
            Me.columnDE = New Global.System.Data.DataColumn("DE", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnDE)
            Me.columnEN = New Global.System.Data.DataColumn("EN", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnEN)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New EntriesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(EntriesRow)
        End Function
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class EntriesRow
        Inherits Global.System.Data.DataRow

        Private tableEntries As EntriesDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableEntries = CType(Me.Table,EntriesDataTable)
        End Sub

        Public ReadOnly Property Id() As String
            Get
                Try 
                    Return CType(Me(Me.tableEntries.IdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Id' in table 'Entries' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property DE() As String
            Get
                Try 
                    Return CType(Me(Me.tableEntries.DEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DE' in table 'Entries' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property EN() As String
            Get
                Try 
                    Return CType(Me(Me.tableEntries.ENColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EN' in table 'Entries' is DBNull.", e)
                End Try
            End Get
        End Property

        Public Function IsIdNull() As Boolean
            Return Me.IsNull(Me.tableEntries.IdColumn)
        End Function

        Public Function IsDENull() As Boolean
            Return Me.IsNull(Me.tableEntries.DEColumn)
        End Function

        Public Function IsENNull() As Boolean
            Return Me.IsNull(Me.tableEntries.ENColumn)
        End Function
    End Class
End Class
