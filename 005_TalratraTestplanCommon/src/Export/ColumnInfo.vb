Namespace Talratra.Testplan.Common.Export
    ''' <summary>
    ''' Specifies information about a custom column for export
    ''' </summary>
    Public Class ColumnInfo
        ''' <summary>
        ''' Set only by the constructors, so the ID stays fixed for the lifetime of the object.
        ''' </summary>
        Private mID As Guid

        ''' <summary>
        ''' Creates a new column with a new unique ID
        ''' </summary>
        Public Sub New()
            mID = Guid.NewGuid
        End Sub

        ''' <summary>
        ''' Creates a new column with an ID from some existing column
        ''' </summary>
        Public Sub New(ID As Guid)
            ' Passing the saved ID keeps ID and InternalName stable across save and load.
            mID = ID
        End Sub

        ''' <summary>
        ''' Unique identifier for the column. Will not change when column is saved and loaded.
        ''' </summary>
        Public ReadOnly Property ID As Guid
            Get
                Return mID
            End Get
        End Property

        ''' <summary>
        ''' Unique identifier for the column. Fits into the scheme used by Microsoft Office.
        ''' </summary>
        Public ReadOnly Property InternalName As String
            Get
                ' Hyphenated GUID text, 36 characters, with letters upper-cased regardless of the
                ' current culture.
                Return ID.ToString.ToUpperInvariant
            End Get
        End Property

        ''' <summary>
        ''' Visible name for the column
        ''' </summary>
        Public Property Name As String

        ''' <summary>
        ''' Position of the column. This is already normalized (starts with 0)
        ''' </summary>
        Public Property Position As Integer

        ''' <summary>
        ''' Lets lists show the column by its visible name; gives Nothing while no name is set.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class
End Namespace
