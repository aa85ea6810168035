Namespace Talratra.Testplan.Common.TestplanTypes
    ''' <summary>
    ''' The test plan type the user works in, and the lookups over the configured types. The
    ''' settings handler registers itself when it is created.
    ''' </summary>
    Public Class TestplanTypeHandler
        Private Shared mInstance As TestplanTypeHandler

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Instance As TestplanTypeHandler
            Get
                If mInstance Is Nothing Then mInstance = New TestplanTypeHandler()
                Return mInstance
            End Get
        End Property

        Public Shared Property SettingsHandler As SettingsHandler

        ''' <summary>
        ''' The start of every stamp symbol name, followed by the type's FullKey.
        ''' </summary>
        Public Shared Property StampName As String = ""

        ''' <summary>
        ''' Until a type is chosen, the first configured one.
        ''' </summary>
        Public Property ActiveType As TestplanType
            Get
                If mActiveType Is Nothing AndAlso SettingsHandler IsNot Nothing Then mActiveType = SettingsHandler.TestplanTypes.FirstOrDefault()
                Return mActiveType
            End Get
            Set(value As TestplanType)
                mActiveType = value
            End Set
        End Property
        Private mActiveType As TestplanType

        ''' <summary>
        ''' The tracker of the active type's stamp style. Its class belongs to the add-in, which sets
        ''' it.
        ''' </summary>
        Public Property StyleTracker As Object

        Public ReadOnly Property StampNamePrefix As String
            Get
                Return StampName & ActiveType.FullKey
            End Get
        End Property

        Public Function GetTypeByKey(Key As String) As TestplanType
            Return GetAll().FirstOrDefault(Function(t) String.Equals(t.Key, Key, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetAll() As List(Of TestplanType)
            Return SettingsHandler.TestplanTypes
        End Function
    End Class
End Namespace
