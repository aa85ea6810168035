' Attribute that may be placed at most once on a property to describe a test plan field. It parses
' a string into a Guid ID, looks up a display name in the resources, and keeps optional names of
' related deviation and precision properties plus a display type. The shorter constructors fill in
' empty strings and Nothing and chain to the five-argument one.
Namespace Talratra.Testplan.Common.TestStep


    ''' <summary>
    ''' Stellt die Beschreibung eines Eigenschafts-Feldes im Testplan dar
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=False)>
    Public Class TestStepValueAttribute
        Inherits Attribute

        ''' <summary>
        ''' ID der Eigenschaft
        ''' </summary>
        Public ReadOnly Property ID As Guid

        ''' <summary>
        ''' Resolved once in the constructor from the resource name passed there.
        ''' </summary>
        Public ReadOnly Property DisplayName As String

        ''' <summary>
        ''' Abweichung
        ''' </summary>
        Public ReadOnly Property DeviationProperty As String = ""

        ''' <summary>
        ''' Anzahl Nachkommastellen
        ''' </summary>
        Public ReadOnly Property PrecisionProperty As String = ""

        ''' <summary>
        ''' Anzeigetyp
        ''' </summary>
        Public ReadOnly Property DisplayType As Type


        ''' <summary>
        ''' Konstruktor
        ''' </summary>
        Public Sub New(ByVal [ID] As String, ByVal ResourceName As String)
            Me.New([ID], ResourceName, "", "")
        End Sub

        ''' <summary>
        ''' Konstruktor
        ''' </summary>
        Public Sub New(ByVal [ID] As String, ByVal ResourceName As String, ByVal DeviationProperty As String, ByVal PrecisionProperty As String)
            Me.New(ID, ResourceName, DeviationProperty, PrecisionProperty, Nothing)
        End Sub

        ''' <summary>
        ''' Konstruktor
        ''' </summary>
        Public Sub New(ByVal [ID] As String, ByVal ResourceName As String, ByVal DeviationProperty As String, ByVal PrecisionProperty As String, ByVal DisplayType As Type)
            MyBase.New()
            ' The ID string must be in a Guid format, or construction fails.
            Me._ID = New Guid(ID)
            Me._DisplayName = My.Resources.ResourceManager.GetString(ResourceName)
            ' GetString returns Nothing for an unknown resource name, and VB compares that equal
            ' to "", so a missing entry falls back to the NotFound text.
            If _DisplayName = "" Then
                Me._DisplayName = My.Resources.ExportValue_NotFound
            End If
            Me._DeviationProperty = DeviationProperty
            Me._PrecisionProperty = PrecisionProperty
            Me._DisplayType = DisplayType
        End Sub

    End Class

End Namespace
