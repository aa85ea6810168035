Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.Licensing
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("LicenseSettings")>  _
Partial Public Class LicenseSettings
    Inherits Global.System.Data.DataSet
    
    Private tableLicensing As LicensingDataTable
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property Licensing() As LicensingDataTable
        Get
            Return Me.tableLicensing
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "LicenseSettings"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/LicenseSettings.xsd"
        Me.EnforceConstraints = true
        Me.tableLicensing = New LicensingDataTable()
        MyBase.Tables.Add(Me.tableLicensing)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class LicensingDataTable
        Inherits Global.System.Data.TypedTableBase(Of LicensingRow)
        
        Private columnMode As Global.System.Data.DataColumn
        
        Private columnServerName As Global.System.Data.DataColumn
        
        Private columnPort As Global.System.Data.DataColumn
        
        Private columnTimeOut As Global.System.Data.DataColumn
        
        Private columnCustomerNumber As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Licensing"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property ModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMode
            End Get
        End Property
        
        Public ReadOnly Property ServerNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnServerName
            End Get
        End Property
        
        Public ReadOnly Property PortColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPort
            End Get
        End Property
        
        Public ReadOnly Property TimeOutColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTimeOut
            End Get
        End Property
        
        Public ReadOnly Property CustomerNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCustomerNumber
            End Get
        End Property
        
        Public Overloads Sub AddLicensingRow(ByVal row As LicensingRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As LicensingDataTable = CType(MyBase.Clone,LicensingDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New LicensingDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnMode = MyBase.Columns("Mode")
            Me.columnServerName = MyBase.Columns("ServerName")
            Me.columnPort = MyBase.Columns("Port")
            Me.columnTimeOut = MyBase.Columns("TimeOut")
            Me.columnCustomerNumber = MyBase.Columns("CustomerNumber")
        End Sub
        
        Private Sub InitClass()
            Me.columnMode = New Global.System.Data.DataColumn("Mode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMode)
            Me.columnServerName = New Global.System.Data.DataColumn("ServerName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnServerName)
            Me.columnPort = New Global.System.Data.DataColumn("Port", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPort)
            Me.columnTimeOut = New Global.System.Data.DataColumn("TimeOut", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTimeOut)
            Me.columnCustomerNumber = New Global.System.Data.DataColumn("CustomerNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomerNumber)
        End Sub
        
        Public Function NewLicensingRow() As LicensingRow
            Return CType(Me.NewRow,LicensingRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LicensingRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LicensingRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class LicensingRow
        Inherits Global.System.Data.DataRow
        
        Private tableLicensing As LicensingDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableLicensing = CType(Me.Table,LicensingDataTable)
        End Sub
        
        Public Property Mode() As String
            Get
                Try 
                    Return CType(Me(Me.tableLicensing.ModeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mode' in table 'Licensing' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLicensing.ModeColumn) = value
            End Set
        End Property
        
        Public Property ServerName() As String
            Get
                Try 
                    Return CType(Me(Me.tableLicensing.ServerNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ServerName' in table 'Licensing' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLicensing.ServerNameColumn) = value
            End Set
        End Property
        
        Public Property Port() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableLicensing.PortColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Port' in table 'Licensing' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLicensing.PortColumn) = value
            End Set
        End Property
        
        Public Property TimeOut() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableLicensing.TimeOutColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TimeOut' in table 'Licensing' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLicensing.TimeOutColumn) = value
            End Set
        End Property
        
        Public Property CustomerNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableLicensing.CustomerNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustomerNumber' in table 'Licensing' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLicensing.CustomerNumberColumn) = value
            End Set
        End Property
        
        Public Function IsModeNull() As Boolean
            Return Me.IsNull(Me.tableLicensing.ModeColumn)
        End Function
        
        Public Function IsServerNameNull() As Boolean
            Return Me.IsNull(Me.tableLicensing.ServerNameColumn)
        End Function
        
        Public Function IsPortNull() As Boolean
            Return Me.IsNull(Me.tableLicensing.PortColumn)
        End Function
        
        Public Function IsTimeOutNull() As Boolean
            Return Me.IsNull(Me.tableLicensing.TimeOutColumn)
        End Function
        
        Public Function IsCustomerNumberNull() As Boolean
            Return Me.IsNull(Me.tableLicensing.CustomerNumberColumn)
        End Function
    End Class
End Class
End Namespace
