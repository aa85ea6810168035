Namespace Talratra.Testplan.Common.TestStep
''' <summary>
''' Options for the test step editor. A new instance leaves every flag False except
''' NumberFieldActive.
''' </summary>
Public Class EditTestStepSettings

    ''' <summary>
    ''' Writes through the property setter rather than the field; the setter only copies the value
    ''' into _NumberFieldActive, so the effect is the same.
    ''' </summary>
    Public Sub New()
        ' This is the only option that defaults to on. Set it to False after construction to turn
        ' the number field off.
        NumberFieldActive = True
    End Sub

    ''' <summary>
    ''' Like the other backing fields, this starts at the .NET Boolean default of False, which is
    ''' where the False defaults come from; the constructor never touches it.
    ''' </summary>
    Private _ShowRefreshButton As Boolean
    ''' <summary>
    ''' Get and Set read and write the field directly with no checks, events or side effects; the
    ''' same holds for every property in this class, so a change is seen only by code that reads the
    ''' property afterward.
    ''' </summary>
    Public Property ShowRefreshButton() As Boolean
        Get
            Return _ShowRefreshButton
        End Get
        Set
            _ShowRefreshButton = value
        End Set
    End Property

    Private _ShowDeleteButton As Boolean
    Public Property ShowDeleteButton() As Boolean
        Get
            Return _ShowDeleteButton
        End Get
        Set
            _ShowDeleteButton = value
        End Set
    End Property

    Private _AlwaysEnableCancelButton As Boolean
    Public Property AlwaysEnableCancelButton() As Boolean
        Get
            Return _AlwaysEnableCancelButton
        End Get
        Set
            _AlwaysEnableCancelButton = value
        End Set
    End Property

    Private _DisplayInsertMessage As Boolean
    Public Property DisplayInsertMessage() As Boolean
        Get
            Return _DisplayInsertMessage
        End Get
        Set
            _DisplayInsertMessage = value
        End Set
    End Property

    Private _DisplayAutoNumberMessage As Boolean
    Public Property DisplayAutoNumberMessage() As Boolean
        Get
            Return _DisplayAutoNumberMessage
        End Get
        Set
            _DisplayAutoNumberMessage = value
        End Set
    End Property

    Private _MultiSelectAutoNumberActive As Boolean
    ''' <summary>
    ''' Kept in its own field, independent of NumberFieldActive and DisplayAutoNumberMessage;
    ''' setting any one of them leaves the others as they were.
    ''' </summary>
    Public Property MultiSelectAutoNumberActive() As Boolean
        Get
            Return _MultiSelectAutoNumberActive
        End Get
        Set
            _MultiSelectAutoNumberActive = value
        End Set
    End Property


    Private _NumberFieldActive As Boolean
    Public Property NumberFieldActive() As Boolean
        Get
            Return _NumberFieldActive
        End Get
        Set
            _NumberFieldActive = value
        End Set
    End Property

End Class
End Namespace
