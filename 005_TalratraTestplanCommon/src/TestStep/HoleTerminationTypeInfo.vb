Namespace Talratra.Testplan.Common.TestStep
''' <summary>
''' Enthält Anzeigetexte und Bilder zu den Bohrungsabschlusstypen.
''' </summary>
Public Class HoleTerminationTypeInfo
    Implements IEnumTypeInfo

    ' Statische Liste, enthält alle Einträge mit entsprechendem Anzeigetext und Bild.
    Private Shared mList As List(Of HoleTerminationTypeInfo)

    ''' <summary>
    ''' Erstellt einen Eintrag für einen Bohrungsabschluss
    ''' </summary>
    ''' <param name="Type">Bohrungsabschlusstyp.</param>
    ''' <param name="DisplayName">Anzeigetext.</param>
    ''' <remarks></remarks>
    Public Sub New(Type As EnumHoleTerminationType, DisplayName As String)
        ' Id is the integer value of the enum. Id and TerminationType therefore always match, and
        ' renumbering the enum changes the Id.
        _Id = Type
        _TerminationType = Type
        _DisplayName = DisplayName
    End Sub

#Region "Implementation of 'IEnum'"
    Private _Id As Integer

    ' Id, [int]: Eindeutiges Kennzeichen für alle Datenbanken.
    Public ReadOnly Property Id As Integer Implements IEnumTypeInfo.Id
        Get
            Return _Id
        End Get
    End Property

#End Region


    ' Abschlusstyp der Bohrung.
    Private _TerminationType As EnumHoleTerminationType

    ''' <summary>
    ''' Bohrungsabschlusstyp(<see cref="EnumHoleTerminationType"/>).
    ''' </summary>
    ''' <value>Abschlusstyp.</value>
    ''' <returns>Abschlusstyp.</returns>
    ''' <remarks></remarks>
    <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.TypeProperty)>
    Public ReadOnly Property TerminationType As EnumHoleTerminationType
        Get
            Return _TerminationType
        End Get
    End Property

    Private _DisplayName As String

    ' Endanzeigetext.
    Public ReadOnly Property DisplayName As String Implements IEnumTypeInfo.DisplayName
        Get
            Return _DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Liefert den Anzeigetext zurück.
    ''' </summary>
    ''' <returns>Anzeigetext</returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String Implements IEnumTypeInfo.ToString
        Return DisplayName
    End Function

    ''' <summary>
    ''' Liefert die Liste mit den zur Verfügung stehenden Bohrungsabschlusstypen zurück.
    ''' </summary>
    ''' <returns>Die Liste aller Bohrungsabschlusstypen([List](Of [HoleTerminationTypeInfo]))</returns>
    ''' <remarks></remarks>
    <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.ListFunction)>
    Public Overloads Shared Function GetList() As List(Of HoleTerminationTypeInfo)
        ' Built once on the first call. Display names are read from the resources at that moment,
        ' so a later change of UI culture does not update them.
        If mList Is Nothing Then
            mList = New List(Of HoleTerminationTypeInfo)()
            mList.Add(New HoleTerminationTypeInfo(EnumHoleTerminationType.Distance, My.Resources.TerminationType_Distance))
            mList.Add(New HoleTerminationTypeInfo(EnumHoleTerminationType.ThroughAll, My.Resources.TerminationType_ThroughAll))
        End If
        ' Every caller gets the same shared list instance. Adding or removing entries affects all
        ' later callers.
        Return mList
    End Function

    ''' <summary>
    ''' Liefert den entsprechenden Eintrag zurück.
    ''' </summary>
    ''' <param name="TerminationType">Bohrungsabschlusstyp.</param>
    ''' <returns>Eintrag([HoleTerminationType])</returns>
    ''' <remarks></remarks>
    <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.ConvertFunction)>
    Public Shared Function GetByType(ByVal TerminationType As EnumHoleTerminationType) As Object
        ' Returns Nothing for any type without an entry, i.e. anything but Distance or ThroughAll.
        ' The result is declared As Object, so callers must cast it.
        Return GetList().FirstOrDefault(Function(t As HoleTerminationTypeInfo) t.TerminationType = TerminationType)
    End Function

End Class
End Namespace
