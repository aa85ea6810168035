' Pairs each surface type with a display name from resources and a drawing symbol, and serves them
' from a shared list that is built on first use. Callers either take the whole list or look up one
' entry by surface type.
Option Strict On
Option Explicit On
Option Infer Off
Imports Talratra.Testplan.Common.Symbols
Namespace Talratra.Testplan.Common.TestStep
    Public Class SurfaceTypeInfo
        Implements IEnumTypeInfo
        ''' <summary>
        ''' This list is built once, on the first GetSurfaceTypeList call, and every later call
        ''' returns the same instance. Any change a caller makes to the list is therefore seen by
        ''' all later callers.
        ''' </summary>
        Private Shared mSurfaceTypeList As List(Of SurfaceTypeInfo)
        Public ReadOnly Property Id As Integer Implements IEnumTypeInfo.Id
        Public ReadOnly Property DisplayName As String Implements IEnumTypeInfo.DisplayName
        Public ReadOnly Property SurfaceType As EnumSurfaceType
        Public ReadOnly Property Symbol As SymbolInfo
        Private Sub New(ByVal DisplayName As String, ByVal SurfaceType As EnumSurfaceType, ByVal Symbol As SymbolInfo)
            ' Id is the enum's integer value, so it always agrees with SurfaceType on the same
            ' entry.
            Me.Id = CInt(SurfaceType)
            Me.DisplayName = DisplayName
            Me.SurfaceType = SurfaceType
            Me.Symbol = Symbol
        End Sub
        Public Overrides Function ToString() As String Implements IEnumTypeInfo.ToString
            Return Me.DisplayName
        End Function
        Public Shared Function GetSurfaceTypeList() As List(Of SurfaceTypeInfo)
            ' Resource texts and symbols are read only here, when the list is first built; later
            ' calls reuse those values.
            If mSurfaceTypeList Is Nothing Then
                mSurfaceTypeList = New List(Of SurfaceTypeInfo)
                mSurfaceTypeList.Add(New SurfaceTypeInfo(My.Resources.SurfaceType_Default, EnumSurfaceType.[Default], SymbolInfo.GetSymbolByType(EnumSymbolType.SurfaceDefault)))
                mSurfaceTypeList.Add(New SurfaceTypeInfo(My.Resources.SurfaceType_MachiningRequired, EnumSurfaceType.MachiningRequired, SymbolInfo.GetSymbolByType(EnumSymbolType.SurfaceMaterialRemovalRequired)))
                mSurfaceTypeList.Add(New SurfaceTypeInfo(My.Resources.SurfaceType_MaterialRemovalProhibited, EnumSurfaceType.MaterialRemovalProhibited, SymbolInfo.GetSymbolByType(EnumSymbolType.SurfaceMaterialRemovalNotAllowed)))
            End If
            Return mSurfaceTypeList
        End Function
        Public Shared Function GetBySurfaceType(ByVal SurfaceType As EnumSurfaceType) As SurfaceTypeInfo
            ' Returns the first entry with a matching SurfaceType, or Nothing when none of the
            ' three entries has it. For example, MachiningRequired yields the second entry.
            Return GetSurfaceTypeList.Where(Function(t) t.SurfaceType = SurfaceType).FirstOrDefault
        End Function
    End Class
End Namespace
