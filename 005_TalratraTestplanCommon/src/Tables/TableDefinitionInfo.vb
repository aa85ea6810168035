' Holds the definition of one table: an ID fixed at construction, a display name and title, the
' layout used when columns and rows are switched, and the column and row definition lists. Callers
' fill those lists in place, since the list references themselves cannot be replaced.
Namespace Talratra.Testplan.Common.Tables
    Public Class TableDefinitionInfo

#Region "Variables"
        Private mTableID As String
#End Region

#Region "Constructor"
        Sub New(TableID As String, DisplayName As String)
            mTableID = TableID
            Me.DisplayName = DisplayName
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' TableID has no setter, so the ID passed to the constructor stays the same for the
        ''' object's lifetime.
        ''' </summary>
        Public ReadOnly Property TableID As String
            Get
                Return mTableID
            End Get
        End Property
        Public Property DisplayName As String = ""
        Public Property Title As String = ""
        Public Property SwitchColumnsRows As Boolean = False
        Public Property SwitchFirstColumnWidth As Double = 5
        Public Property SwitchFirstColumnAlignment As EnumColumnAlignment = EnumColumnAlignment.Left
        Public Property SwitchOtherColumnsWidth As Double = 5
        Public Property SwitchOtherColumnsAlignment As EnumColumnAlignment = EnumColumnAlignment.Right

        Public ReadOnly Property Columns As New List(Of ColumnDefinitionInfo)
        Public ReadOnly Property Rows As New List(Of RowDefinitionInfo)

#End Region

#Region "Overrides"
        ''' <summary>
        ''' List controls such as the options dialog's combo box show this text for each entry.
        ''' </summary>
        Overrides Function ToString() As String
            Return DisplayName
        End Function
#End Region

    End Class
End Namespace
