' Holds a fixed catalogue of drawing symbols and uses it to build a bordered preview string for a
' geometric tolerance frame. Each entry pairs a symbol type and class with a character code and a
' brace-wrapped placeholder. The catalogue is a shared list filled once by InitSymbolCache, and
' every public lookup calls it first, so callers never set it up. GetGtolPreviewString assembles
' the frame from border and connector characters. It passes each text part through ParseValue,
' which swaps tolerance placeholders for their characters and puts the top/bottom border character
' after every character.
Imports System.Text

Namespace Talratra.Testplan.Common.Symbols
Public Class SymbolInfo

    ''' <summary>
    ''' Nothing until the first lookup. Afterwards it holds entries in insertion order, which
    ''' lookups and placeholder replacement follow.
    ''' </summary>
    Private Shared mSymbolList As List(Of SymbolInfo)
    Private mType As EnumSymbolType
    Private mSymbolClass As EnumSymbolClass
    Private mCode As Integer
    ''' <summary>
    ''' Only placeholders of the GeometricToleranceStandard class are replaced by ParseValue.
    ''' </summary>
    Private mPlaceholder As String

#Region "C'tors"
    Public Sub New(Type As EnumSymbolType, SymbolClass As EnumSymbolClass, Code As Integer, Placeholder As String)
        mType = Type
        mCode = Code
        mPlaceholder = Placeholder
        mSymbolClass = SymbolClass
    End Sub

#End Region

#Region "Properties"
    Public ReadOnly Property Type As EnumSymbolType
        Get
            Return mType
        End Get
    End Property

    Public ReadOnly Property SymbolClass As EnumSymbolClass
        Get
            Return mSymbolClass
        End Get
    End Property

    Public ReadOnly Property Code As Integer
        Get
            Return mCode
        End Get
    End Property

    Public ReadOnly Property Placeholder As String
        Get
            Return mPlaceholder
        End Get
    End Property

    ''' <summary>
    ''' Treats Code as a Unicode code point. Every code in the catalogue is below 65536, so each
    ''' Value is a single Char, which keeps ParseValue's per-character walk aligned with symbols. A
    ''' code outside the valid code point range makes ConvertFromUtf32 throw.
    ''' </summary>
    Public ReadOnly Property Value As String
        Get
            Return Char.ConvertFromUtf32(Code)
        End Get
    End Property
#End Region

    Private Shared Sub InitSymbolCache()
        If mSymbolList Is Nothing Then
            ' Each placeholder is the code as four zero-padded digits in braces, so Code 182 pairs
            ' with "{0182}". New entries follow the same pattern.
            mSymbolList = New List(Of SymbolInfo)

            '-------------------------------------------------------------------------
            'ACHTUNG Da die Parse Methode den Placeholder durch den Value ersetzt,
            'müssen Placholder, welche auch als "Value" eines anderen Placeholders vorkommen,
            'am Ende der List stehen!
            '------------------------------------------------------------------------

            '--->GeometricToleranceStandard
            'EnumSymbolType
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Position, EnumSymbolClass.GeometricToleranceStandard, 191, "{0191}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Straightness, EnumSymbolClass.GeometricToleranceStandard, 182, "{0182}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Flatness, EnumSymbolClass.GeometricToleranceStandard, 184, "{0184}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Roundness, EnumSymbolClass.GeometricToleranceStandard, 180, "{0180}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Cylendricity, EnumSymbolClass.GeometricToleranceStandard, 179, "{0179}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.ProfileOfALine, EnumSymbolClass.GeometricToleranceStandard, 185, "{0185}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.ProfileOfASurface, EnumSymbolClass.GeometricToleranceStandard, 186, "{0186}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Angularity, EnumSymbolClass.GeometricToleranceStandard, 178, "{0178}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Perpendiularity, EnumSymbolClass.GeometricToleranceStandard, 188, "{0188}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Parallelism, EnumSymbolClass.GeometricToleranceStandard, 183, "{0183}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Concentricity, EnumSymbolClass.GeometricToleranceStandard, 181, "{0181}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Runout, EnumSymbolClass.GeometricToleranceStandard, 189, "{0189}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Symmetry, EnumSymbolClass.GeometricToleranceStandard, 187, "{0187}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.TotalRunOut, EnumSymbolClass.GeometricToleranceStandard, 190, "{0190}"))

            '---> Border
            'EnumSymbolType
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.BorderStart, EnumSymbolClass.Border, 123, "{0123}")) '{
            ' GetGtolPreviewString reads these border entries for the frame start, the frame end,
            ' the separators between fields and the character after each text character.
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.BorderEnd, EnumSymbolClass.Border, 125, "{0125}")) '}
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.VerticalConnector, EnumSymbolClass.Border, 124, "{0124}")) '|
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.BorderTopBottom, EnumSymbolClass.Border, 126, "{0126}")) '~

            '--> Surface
            'EnumSymbolType
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceParticulate, EnumSymbolClass.Surface, 268, "{0268}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceCircular, EnumSymbolClass.Surface, 269, "{0269}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceMultiDirectional, EnumSymbolClass.Surface, 270, "{0270}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceRadial, EnumSymbolClass.Surface, 271, "{0271}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceCrossHatch, EnumSymbolClass.Surface, 272, "{0272}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfacePerpendicular, EnumSymbolClass.Surface, 273, "{0273}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceParallel, EnumSymbolClass.Surface, 274, "{0274}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceMaterialRemovalRequired, EnumSymbolClass.Surface, 277, "{0277}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceMaterialRemovalNotAllowed, EnumSymbolClass.Surface, 278, "{0278}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceDefault, EnumSymbolClass.Surface, 279, "{0279}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceRight, EnumSymbolClass.Surface, 280, "{0280}"))
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.SurfaceTop, EnumSymbolClass.Surface, 282, "{0282}"))

            '---->Other
            mSymbolList.Add(New SymbolInfo(EnumSymbolType.Space, EnumSymbolClass.Other, 32, "{0032}"))

        End If
    End Sub

    ''' <summary>
    ''' Returns the first entry of the given type, or Nothing if absent. GetGtolPreviewString reads
    ''' .Value on the result directly, so the border and connector entries must stay in the
    ''' catalogue.
    ''' </summary>
    Public Shared Function GetSymbolByType(Type As EnumSymbolType) As SymbolInfo
        InitSymbolCache()

        Return mSymbolList.Where(Function(s) s.Type = Type).FirstOrDefault
    End Function
    ''' <summary>
    ''' Returns a new list in catalogue order, which is empty when no entry matches. Changing it
    ''' leaves the catalogue untouched.
    ''' </summary>
    Public Shared Function GetSymbolByClass(SymbolClass As EnumSymbolClass) As List(Of SymbolInfo)
        InitSymbolCache()

        Return mSymbolList.Where(Function(s) s.SymbolClass = SymbolClass).ToList
    End Function


    ''' <summary>
    ''' Example: Symbol "{0191}", Tolerance1 "0.1" and the rest empty give BorderStart, the code-191
    ''' character, BorderTopBottom, VerticalConnector, then "0", "." and "1" each followed by
    ''' BorderTopBottom, and finally BorderEnd.
    ''' </summary>
    Public Shared Function GetGtolPreviewString(Symbol As String, Tolerance1 As String, Tolerance2 As String, Datum1 As String, Datum2 As String, Datum3 As String) As String
        Dim NewValue As New StringBuilder

        NewValue.Append(GetSymbolByType(EnumSymbolType.BorderStart).Value)
        ' Symbol is always written, even when empty.
        NewValue.Append(ParseValue(Symbol))

        ' Each later part is added only when non-empty, preceded by a connector. VB compares
        ' Nothing equal to "", so Nothing parts are skipped too.
        If Tolerance1 <> "" Then
            NewValue.Append(GetSymbolByType(EnumSymbolType.VerticalConnector).Value)
            NewValue.Append(ParseValue(Tolerance1))
        End If

        If Tolerance2 <> "" Then
            NewValue.Append(GetSymbolByType(EnumSymbolType.VerticalConnector).Value)
            NewValue.Append(ParseValue(Tolerance2))
        End If

        If Datum1 <> "" Then
            NewValue.Append(GetSymbolByType(EnumSymbolType.VerticalConnector).Value)
            NewValue.Append(ParseValue(Datum1))
        End If

        If Datum2 <> "" Then
            NewValue.Append(GetSymbolByType(EnumSymbolType.VerticalConnector).Value)
            NewValue.Append(ParseValue(Datum2))
        End If

        If Datum3 <> "" Then
            NewValue.Append(GetSymbolByType(EnumSymbolType.VerticalConnector).Value)
            NewValue.Append(ParseValue(Datum3))
        End If
        NewValue.Append(GetSymbolByType(EnumSymbolType.BorderEnd).Value)

        Return NewValue.ToString
    End Function

    ''' <summary>
    ''' First every tolerance placeholder is replaced by its character, then each resulting
    ''' character is copied and followed by the top/bottom border character. Example: "A{0182}" has
    ''' two characters after the first pass and four after the second. Other placeholders stay
    ''' literal, and empty text returns empty.
    ''' </summary>
    Private Shared Function ParseValue(Value As String) As String
        Dim Result As New StringBuilder
        Dim NewValue As New StringBuilder(Value)
        Dim MyString As String

        For Each Item In SymbolInfo.GetSymbolByClass(EnumSymbolClass.GeometricToleranceStandard)
            NewValue.Replace(Item.Placeholder, Item.Value)
        Next

        MyString = NewValue.ToString

        For Each Character In MyString
            Result.Append(Character)
            Result.Append(GetSymbolByType(EnumSymbolType.BorderTopBottom).Value)
        Next
        Return Result.ToString
    End Function
End Class
End Namespace
