Namespace Talratra.Testplan.Common.TestStep

    ''' <summary>Information zu einem Testschritt-Typ</summary>
    ''' <remarks>siehe auch: <seealso cref="Talratra.Testplan.Common.EnumTestStepType"/></remarks>
    Public Class TestStepInfo
        Implements IEnumTypeInfo


#Region "List"

        ''' <summary>Liste mit allen Testschritt-Typen</summary>
        Private Shared mTypeList As List(Of TestStepInfo)

        ''' <summary>Wird beim erstmaligen Aufruf initialisiert und enthält eine Liste 
        ''' mit allen Testschritt-Typen.</summary>
        Shared Function GetTypeList() As List(Of TestStepInfo)
            ' The list is built once, on the first call. Later calls return the same instance, so
            ' anything added to or removed from it is seen by every caller.
            If mTypeList Is Nothing Then
                mTypeList = New List(Of TestStepInfo)

                ' Display names come from the resources when the list is first built. A later
                ' change of UI culture does not update them. The order of these Add calls is the
                ' order in which the types are listed.
                mTypeList.Add(New TestStepInfo(My.Resources.TestStepType_Chamfer, EnumTestStepType.Chamfer))
                mTypeList.Add(New TestStepInfo(My.Resources.TestStepType_Dimension, EnumTestStepType.Dimension))
                mTypeList.Add(New TestStepInfo(My.Resources.TestStepType_GeometricTolerance, EnumTestStepType.GeometricTolerance))
                mTypeList.Add(New TestStepInfo(My.Resources.TestStepType_SurfaceSymbol, EnumTestStepType.Surface))
                mTypeList.Add(New TestStepInfo(My.Resources.TestStepType_Hole, EnumTestStepType.Hole))
                mTypeList.Add(New TestStepInfo(My.Resources.TestStepType_Value, EnumTestStepType.Value))
                mTypeList.Add(New TestStepInfo(My.Resources.TestStepType_Text, EnumTestStepType.Text))
                mTypeList.Add(New TestStepInfo(My.Resources.TestStepType_HoleSimple, EnumTestStepType.HoleSimple))
            End If
            Return mTypeList
        End Function

        ''' <summary>Sucht einen Typ nach dem Identifikator</summary>
        Shared Function GetByType(ByVal TestStepType As EnumTestStepType) As TestStepInfo
            ' Returns Nothing when no entry has this type, for example an enum member that was
            ' never added to the list above.
            Return GetTypeList.Where(Function(t) t.TestStepType = TestStepType).FirstOrDefault
        End Function

#End Region

        ''' <summary>Eindeutiger Identifikator für den Typ. 
        ''' Dieser muss für jeden Typ fest sein!</summary>
        ''' <remarks>Dieser Identifikator ist eine Brücke zwischen Datenbank, 
        ''' Geräteprofil und Software. Wird ein Typ hinzugefügt, entfernt oder geändert, 
        ''' muss daher auch die TypeBehaviorFactory der Software im Testplan.Framework 
        ''' angepasst werden.</remarks>
        Public ReadOnly Property Id As Integer Implements IEnumTypeInfo.Id

        ''' <summary>Name des Typs, angezeigt im User-Interface.
        ''' Wird aus der Resource gelesen. (Localization)</summary>
        Public ReadOnly Property DisplayName As String Implements IEnumTypeInfo.DisplayName

        Public ReadOnly Property TestStepType As EnumTestStepType

#Region "Constructor"

        Sub New(ByVal DisplayName As String, ByVal TestStepType As EnumTestStepType)
            ' Id is the numeric value of the enum member. It stays fixed only as long as the enum
            ' values are not renumbered.
            Me._Id = TestStepType
            Me._DisplayName = DisplayName
            Me._TestStepType = TestStepType
        End Sub

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Returns the localized name, so this is the text shown wherever the object is displayed
        ''' as a string.
        ''' </summary>
        Public Overrides Function ToString() As String Implements IEnumTypeInfo.ToString
            Return DisplayName
        End Function

#End Region

    End Class

End Namespace
