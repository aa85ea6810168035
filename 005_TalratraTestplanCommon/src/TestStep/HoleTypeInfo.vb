Namespace Talratra.Testplan.Common.TestStep
''' <summary>
''' Bohrungstypen
''' </summary>
Public Class HoleTypeInfo
    Implements IEnumTypeInfo

    ' Statische Liste, enthält alle Einträge mit entsprechendem Anzeigetext und Bild.
    Private Shared mList As List(Of HoleTypeInfo)

    ''' <summary>
    ''' Erstellt einen Eintrag für eine Bohrungsart.
    ''' </summary>
    ''' <param name="Type">Bohrungstyp.</param>
    ''' <param name="DisplayName">Anzeigetext..</param>
    ''' <remarks></remarks>
    Public Sub New(Type As EnumHoleType, DisplayName As String)
        ' Id is the integer value of the enum. Id and HoleType always match, and renumbering the
        ' enum changes the Id.
        _Id = Type
        _HoleType = Type
        _DisplayName = DisplayName
    End Sub

#Region "Implementation of 'IEnumTypeInfo'"
    Private _Id As Integer

    ' Id, [int]: Eindeutiges Kennzeichen für alle Datenbanken.
    Public ReadOnly Property Id As Integer Implements IEnumTypeInfo.Id
        Get
            Return _Id
        End Get
    End Property

#End Region


    ' Bohrungstyp. 
    Private _HoleType As EnumHoleType

    ''' <summary>
    ''' Bohrungstyp(<see cref="EnumHoleType"/>).
    ''' </summary>
    ''' <value>Bohrungstyp.</value>
    ''' <returns>Bohrungstyp.</returns>
    ''' <remarks></remarks>
    <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.TypeProperty)>
    Public ReadOnly Property HoleType As EnumHoleType
        Get
            Return _HoleType
        End Get
    End Property

    Private _DisplayName As String

    ' Anzeigetext
    Public ReadOnly Property DisplayName As String Implements IEnumTypeInfo.DisplayName
        Get
            Return _DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Liefert den Anzeigetext zurück.
    ''' </summary>
    ''' <returns>Anzeigetext.</returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String Implements IEnumTypeInfo.ToString
        Return DisplayName
    End Function

    ''' <summary>
    ''' Liefert die Liste mit den zur Verfügung stehenden Bohrungstypen zurück.
    ''' </summary>
    ''' <returns>Liste aller Bohrungstypen ([List](Of [HoleTypeInfo])).</returns>
    ''' <remarks></remarks>
    <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.ListFunction)>
    Public Overloads Shared Function GetList() As List(Of HoleTypeInfo)
        ' Built once on the first call. Display names come from the resources at that time and are
        ' not refreshed afterwards.
        If mList Is Nothing Then
            mList = New List(Of HoleTypeInfo)()
            mList.Add(New HoleTypeInfo(EnumHoleType.SimpleHole, My.Resources.HoleType_Simple))
            mList.Add(New HoleTypeInfo(EnumHoleType.ClearanceHole, My.Resources.HoleType_Clearance))
            mList.Add(New HoleTypeInfo(EnumHoleType.TappedHole, My.Resources.HoleType_Tapped))
            mList.Add(New HoleTypeInfo(EnumHoleType.TaperTappedHole, My.Resources.HoleType_TaperTapped))
        End If
        ' Returns the shared instance, so changes to it are seen by every later caller.
        Return mList
    End Function

    ''' <summary>
    ''' Liefert den entsprechenden Eintrag zurück
    ''' </summary>
    ''' <param name="HoleType">Bohrungstyp.</param>
    ''' <returns>Eintrag([HoleType]).</returns>
    ''' <remarks></remarks>
    <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.ConvertFunction)>
    Public Shared Function GetByType(ByVal HoleType As EnumHoleType) As HoleTypeInfo
        ' Returns Nothing for a hole type that has no entry in the list above.
        Return GetList().FirstOrDefault(Function(t As HoleTypeInfo) t.HoleType = HoleType)
    End Function

End Class
End Namespace
