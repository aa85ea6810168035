Namespace Talratra.Testplan.Common.Units
''' <summary>
''' Definition von Einheiten
''' </summary>
''' <remarks>
''' Verwendung anhand von Factor und Offset, um Umrechnungen durchzuführen.
''' </remarks>
Public Class Unit
    ''' <summary>
    ''' Built on the first access to UnitList; the default units are set at that same moment.
    ''' </summary>
    Private Shared mUnitList As List(Of Unit)
    ''' <summary>
    ''' Default Einheit für Länge
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Shared mDefaultLengthUnit As Unit
    ''' <summary>
    ''' Default Einheit für Winkel
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Shared mDefaultAngleUnit As Unit

    Private _Unit As String
    Private _Text As String
    Private _UnitClass As EnumUnitClass
    Private _Factor As Double
    Private _Offset As Double

    ''' <summary>
    ''' Kontruktor zur Definition einer Einheit
    ''' </summary>
    ''' <param name="Unit">Einheit</param>
    ''' <param name="Text">Textuelle Darstellung der Einheit</param>
    ''' <param name="UnitClass">Einheitenklasse</param>
    ''' <param name="Factor">Umrechnungsfaktor im Falle einer lineraren Umrechnung</param>
    ''' <param name="Offset">Umrechnungsdifferenz im Falle einer linearen Umrechnung</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub New(ByVal Unit As String, ByVal Text As String, ByVal UnitClass As EnumUnitClass, ByVal Factor As Double, ByVal Offset As Double)
        _Unit = Unit
        _Text = Text
        _UnitClass = UnitClass
        _Factor = Factor
        _Offset = Offset
    End Sub

    ''' <summary>
    ''' Einheit
    ''' </summary>
    ''' <value>Einheit</value>
    ''' <returns>Einheit, z.B. mm</returns>
    ''' <remarks>
    ''' Längeneinheiten sind z.B. mm, inch
    ''' Winkeleinheiten sind z.B. Grad(°)
    ''' </remarks>
    Public ReadOnly Property Unit() As String
        Get
            Return _Unit
        End Get
    End Property

    ''' <summary>
    ''' Text
    ''' </summary>
    ''' <value>Text</value>
    ''' <returns>Text, z.B. Millimeter</returns>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property Text() As String
        Get
            Return _Text
        End Get
    End Property

    ''' <summary>
    ''' Einheitenklasse
    ''' </summary>
    ''' <value>Einheitenklasse</value>
    ''' <returns>Einheitenklasse, z.B. Winkel</returns>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property UnitClass() As EnumUnitClass
        Get
            Return _UnitClass
        End Get
    End Property

    ''' <summary>
    ''' Faktor
    ''' </summary>
    ''' <value>Faktor</value>
    ''' <returns>Faktor, wenn es sich um eine lineare Umrechnung handelt.  Ansonsten nicht definiert.</returns>
    ''' <remarks>
    ''' Für die lineare Umrechnung wird der Faktor in Verbindung mit dem Offset verwendet.  Also Value*Factor+Offset bringt den Wert
    ''' in die Basiseinheit
    ''' </remarks>
    Public ReadOnly Property Factor() As Double
        Get
            Return _Factor
        End Get
    End Property

    ''' <summary>
    ''' Offset
    ''' </summary>
    ''' <value>Offset</value>
    ''' <returns>Offset, wenn es sich um eine lineare Umrechnung handelt.  Ansonsten nicht definiert.</returns>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property Offset() As Double
        Get
            Return _Offset
        End Get
    End Property

    ''' <summary>
    ''' Konvertiert den Wert anhand von Factor und Offset in eine andere Einheit
    ''' </summary>
    ''' <param name="Value">Wert</param>
    ''' <param name="TargetUnit">Ziel-Einheit</param>
    ''' <returns>Konvertierter Wert</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function ConvertTo(ByVal Value As Double, ByVal TargetUnit As Unit) As Double
        ' Converts through the base unit: Value*Factor+Offset, then back with the target's offset
        ' and factor. Example: 2 in to mm is (2*0.0254+0-0)/0.001 = 50.8. Unit classes are not
        ' compared, so both units must share a class, and a Nothing target throws.
        Return (Value * Factor + Offset - TargetUnit.Offset) / TargetUnit.Factor
    End Function

    ''' <summary>
    ''' Erzeugt die textuelle Repräsentation der Einheit
    ''' </summary>
    ''' <returns>Eineit als String</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function ToString() As String
        Return Unit
    End Function

    ''' <summary>
    ''' Liste mit den verfügbaren Einheiten
    ''' </summary>
    ''' <value>Einheitenliste</value>
    ''' <returns>Liste mit verfügbaren Einheiten</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared ReadOnly Property UnitList() As List(Of Unit)
        Get
            If mUnitList Is Nothing Then
                mUnitList = New List(Of Unit)

                ' For length the base unit is the metre (mm 0.001, in 0.0254, ft 0.3048). Degrees
                ' are their own base with factor 1. All offsets are 0, so every conversion here is
                ' pure scaling.
                mUnitList.Add(New Unit("mm", My.Resources.Unit_Text_mm, EnumUnitClass.Length, 0.001, 0.0))
                mUnitList.Add(New Unit("in", My.Resources.Unit_Text_inch, EnumUnitClass.Length, 0.0254, 0.0))
                mUnitList.Add(New Unit("ft", My.Resources.Unit_Text_feet, EnumUnitClass.Length, 0.3048, 0.0))
                mUnitList.Add(New Unit("°", My.Resources.Unit_Text_degree, EnumUnitClass.Angle, 1.0, 0.0))

                ' mUnitList is already assigned, so GetByUnit reading UnitList does not start the
                ' build again. Any default set before the first UnitList access is overwritten
                ' here with mm and °.
                mDefaultLengthUnit = GetByUnit("mm")
                mDefaultAngleUnit = GetByUnit("°")
            End If

            Return mUnitList
        End Get
    End Property

    ''' <summary>
    ''' Liefert die Einheit anhand ihrer textuellen Repräsentation
    ''' </summary>
    ''' <param name="UnitSign">Einheit als textuelle Repräsentation</param>
    ''' <returns>Einheit</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetByUnit(ByVal UnitSign As String) As Unit
        ' Compares the trimmed sign and ignores case, so " MM " finds mm. Returns Nothing when no
        ' unit matches.
        Return UnitList.Where(Function(u) String.Equals(u.Unit, Trim(UnitSign), System.StringComparison.OrdinalIgnoreCase)).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Liefert alle Einheiten einer Einheitenklasse
    ''' </summary>
    ''' <param name="UnitClass">Einheitenklasse</param>
    ''' <returns>Einheitliste</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetByUnitClass(ByVal UnitClass As EnumUnitClass) As List(Of Unit)
        ' Returns a new list on each call, empty when the class has no units.
        Return UnitList.Where(Function(u) u.UnitClass = UnitClass).ToList()
    End Function

    ''' <summary>
    ''' Default Einheit für Länge
    ''' </summary>
    ''' <value>Einheit für Länge</value>
    ''' <returns>Einheit für Länge</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Property DefaultLengthUnit() As Unit
        Set(ByVal Value As Unit)
            ' No class check is made: an angle unit or Nothing is stored as given.
            mDefaultLengthUnit = Value
        End Set
        Get
            ' Nothing until UnitList is first read or a value is set.
            Return mDefaultLengthUnit
        End Get
    End Property

    ''' <summary>
    ''' Default Einheit für Winkel
    ''' </summary>
    ''' <value>Einheit für Winkel</value>
    ''' <returns>Einheit für Winkel</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Property DefaultAngleUnit() As Unit
        Set(ByVal Value As Unit)
            mDefaultAngleUnit = Value
        End Set
        Get
            Return mDefaultAngleUnit
        End Get
    End Property
End Class
End Namespace
