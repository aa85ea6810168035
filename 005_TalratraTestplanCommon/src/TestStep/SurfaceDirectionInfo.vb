Namespace Talratra.Testplan.Common.TestStep
''' <summary>
''' Einteilung verschiedener Richtungstypen und Symbole
''' </summary>
Public Class SurfaceDirectionInfo
    Implements IEnumTypeInfo

    ' Statische Liste, enthält alle Einträge mit entsprechendem Anzeigetext und Bild.
    Private Shared mDirectionList As List(Of SurfaceDirectionInfo)

    ''' <summary>
    ''' Neuen Eintrag erzeugen.
    ''' </summary>
    ''' <param name="DisplayName">Anzeigetext.</param>
    ''' <param name="DirectionType">Richtungstyp(<see cref="EnumSurfaceDirection"/>).</param>
    ''' <param name="Symbol">Symbol für Richtungstyp(<see cref="Symbols.SymbolInfo"/>).</param>
    ''' <remarks></remarks>
    Private Sub New(ByVal DisplayName As String, DirectionType As EnumSurfaceDirection, Symbol As Symbols.SymbolInfo)
        ' The constructor is private, so the entries built in GetDirectionList are the only
        ' instances. Id is the integer value of DirectionType.
        _Id = DirectionType
        _DisplayName = DisplayName
        _DirectionType = DirectionType
        _Symbol = Symbol
    End Sub

#Region "Implementation of 'IEnumTypeInfo'"
    Private _Id As Integer

    ' Id, [int]: Eindeutiges Kennzeichen für alle Datenbanken.
    Public ReadOnly Property Id As Integer Implements IEnumTypeInfo.Id
        Get
            Return _Id
        End Get
    End Property
    Private _DisplayName As String

#End Region

    ' Endanzeigetext. 
    Public ReadOnly Property DisplayName As String Implements IEnumTypeInfo.DisplayName
        Get
            Return _DisplayName
        End Get
    End Property

    Private _DirectionType As EnumSurfaceDirection

    ' Eindeutiger Raum-Richtungstyps(<see cref="EnumSurfaceDirection"/>)
    Public ReadOnly Property DirectionType As EnumSurfaceDirection
        Get
            Return _DirectionType
        End Get
    End Property

    Private _Symbol As Symbols.SymbolInfo

    ' Gültige Symbole, [SymbolInfo]: Zuordnung der Symbole für die Richtungstypen (Merkmale).
    Public ReadOnly Property Symbol As Symbols.SymbolInfo
        Get
            Return _Symbol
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
    ''' Liefert die Liste mit den zur Verfügung stehenden Richtungstypen zurück
    ''' </summary>
    ''' <returns>Liste aller Richtungstypen([List](Of [SurfaceDirectionInfo]))</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDirectionList() As List(Of SurfaceDirectionInfo)
        ' Built once on the first call. Display names and symbols are looked up at that time, so
        ' later changes of UI culture or symbols are not reflected.
        If mDirectionList Is Nothing Then
            mDirectionList = New List(Of SurfaceDirectionInfo)()
            ' Undefined also gets an entry, with the Space symbol, so looking it up does not
            ' return Nothing.
            mDirectionList.Add(New SurfaceDirectionInfo(My.Resources.SurfaceDirection_Undefined, EnumSurfaceDirection.Undefined, Symbols.SymbolInfo.GetSymbolByType(Symbols.EnumSymbolType.Space)))
            mDirectionList.Add(New SurfaceDirectionInfo(My.Resources.SurfaceDirection_Centric, EnumSurfaceDirection.Centric, Symbols.SymbolInfo.GetSymbolByType(Symbols.EnumSymbolType.SurfaceCircular)))
            mDirectionList.Add(New SurfaceDirectionInfo(My.Resources.SurfaceDirection_Crossed, EnumSurfaceDirection.Crossed, Symbols.SymbolInfo.GetSymbolByType(Symbols.EnumSymbolType.SurfaceCrossHatch)))
            mDirectionList.Add(New SurfaceDirectionInfo(My.Resources.SurfaceDirection_MultipleDirection, EnumSurfaceDirection.MultipleDirection, Symbols.SymbolInfo.GetSymbolByType(Symbols.EnumSymbolType.SurfaceMultiDirectional)))
            mDirectionList.Add(New SurfaceDirectionInfo(My.Resources.SurfaceDirection_Parallel, EnumSurfaceDirection.Parallel, Symbols.SymbolInfo.GetSymbolByType(Symbols.EnumSymbolType.SurfaceParallel)))
            mDirectionList.Add(New SurfaceDirectionInfo(My.Resources.SurfaceDirection_Radial, EnumSurfaceDirection.Radial, Symbols.SymbolInfo.GetSymbolByType(Symbols.EnumSymbolType.SurfaceRadial)))
            ' The symbol names do not match the direction names: Rectangular uses
            ' SurfacePerpendicular and Undirected uses SurfaceParticulate. Match by entry, not by
            ' name.
            mDirectionList.Add(New SurfaceDirectionInfo(My.Resources.SurfaceDirection_Rectangular, EnumSurfaceDirection.Rectangular, Symbols.SymbolInfo.GetSymbolByType(Symbols.EnumSymbolType.SurfacePerpendicular)))
            mDirectionList.Add(New SurfaceDirectionInfo(My.Resources.SurfaceDirection_Undirected, EnumSurfaceDirection.Undirected, Symbols.SymbolInfo.GetSymbolByType(Symbols.EnumSymbolType.SurfaceParticulate)))
        End If
        ' Callers share this instance. Changing it changes the list for everyone.
        Return mDirectionList
    End Function

    ''' <summary>
    ''' Liefert den entsprechenden Eintrag zurück.
    ''' </summary>
    ''' <param name="DirectionType">Direction-Typ.</param>
    ''' <returns>Eintrag.([SurfaceDirectionInfo])</returns>
    ''' <remarks></remarks>
    Public Shared Function GetByDirectionType(ByVal DirectionType As EnumSurfaceDirection) As SurfaceDirectionInfo
        ' Returns Nothing if no entry has this direction type.
        Return GetDirectionList.Where(Function(d As SurfaceDirectionInfo) d.DirectionType = DirectionType).FirstOrDefault()
    End Function
End Class
End Namespace
