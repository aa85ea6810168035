Namespace Talratra.Testplan.Common.Export
''' <summary>
''' Class for export type information.
''' (Even it is just the name of the test step class)
''' </summary>
Public Class ExportTypeInfo
    ''' <summary>
    ''' Shared caches are built lazily on first access and cleared only by ResetTypeList.
    ''' </summary>
    Private Shared mTypeList As List(Of ExportTypeInfo)
    ''' <summary>
    ''' Holds values whose ID has so far been seen in only one export type.
    ''' </summary>
    Private Shared mTypeValueList As List(Of ExportValueBase)
    ''' <summary>
    ''' Holds values whose ID appears more than once across all export types.
    ''' </summary>
    Private Shared mCommonValueList As List(Of ExportValueBase)

    ''' <summary>
    ''' Per-instance cache of Values, filled on the first read and never rebuilt for this instance.
    ''' </summary>
    Private mValueList As List(Of ExportValueBase)

    Private _ID As String
    Private _DisplayName As String
    Private _TestStepType As TestStep.EnumTestStepType
    Private _ExportProperty As Reflection.PropertyInfo
    Private _OverwriteDimensionClassProperty As Reflection.PropertyInfo
    Private _ObjectType As Type

    ''' <summary>
    ''' Creates a new export type info item.
    ''' </summary>
    ''' <param name="ID">ID of the export type.</param>
    ''' <param name="DisplayName">Display name of the export type.</param>
    ''' <param name="TestStepType">Test step type of the export type.</param>
    ''' <param name="ExportProperty">
    ''' Export property of export type class 
    ''' (defined by ExportTypeAttribute).
    ''' </param>
    ''' <param name="OverwriteDimensionClassProperty">
    ''' Overwritten class propery for dimension class.
    ''' </param>
    ''' <param name="ObjectType">
    ''' Reflection of object type class.
    ''' </param>
    Public Sub New(ID As String, DisplayName As String, TestStepType As TestStep.EnumTestStepType,
           ExportProperty As Reflection.PropertyInfo, OverwriteDimensionClassProperty As Reflection.PropertyInfo, ObjectType As Type)
        Me._ID = ID
        Me._DisplayName = DisplayName
        Me._TestStepType = TestStepType
        Me._ExportProperty = ExportProperty
        Me._OverwriteDimensionClassProperty = OverwriteDimensionClassProperty
        Me._ObjectType = ObjectType
    End Sub

    ''' <summary>
    ''' Gets the ID of the export type.
    ''' </summary>
    Public ReadOnly Property ID As String
        Get
            Return Me._ID
        End Get
    End Property

    ''' <summary>
    ''' Gets the display name of the export type.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Return Me._DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Gets the test step type of the export type.
    ''' </summary>
    Public ReadOnly Property TestStepType As TestStep.EnumTestStepType
        Get
            Return Me._TestStepType
        End Get
    End Property

    ''' <summary>
    ''' Gets the export property of the export type class.
    ''' </summary>
    Public ReadOnly Property ExportProperty As Reflection.PropertyInfo
        Get
            Return Me._ExportProperty
        End Get
    End Property

    ''' <summary>
    ''' Gets the overwritten dimension class property.
    ''' </summary>
    Public ReadOnly Property OverwriteDimensionClassProperty As Reflection.PropertyInfo
        Get
            Return Me._OverwriteDimensionClassProperty
        End Get
    End Property

    ''' <summary>
    ''' Gets the object type reflection.
    ''' </summary>
    Public ReadOnly Property ObjectType As Type
        Get
            Return Me._ObjectType
        End Get
    End Property

    ''' <summary>
    ''' Gets the values possible for export for that type.
    ''' </summary>
    Public ReadOnly Property Values As List(Of ExportValueBase)
        Get
            ' Property definitions and calculations are read only here. Later changes show up only
            ' in new instances, which are created after ResetTypeList.
            If mValueList Is Nothing Then
                mValueList = New List(Of ExportValueBase)
                mValueList.AddRange(ExportValueBase.InitValuesForType(Me))
            End If

            Return mValueList
        End Get
    End Property

    ''' <summary>
    ''' Gets string to display.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

#Region " Shared Functions "
    ''' <summary>
    ''' Initialisize type list from test step classes.
    ''' </summary>
    ''' <returns>List of export type info items.</returns>
    ''' <remarks>Uses .NETs Reflection</remarks>
    Public Shared ReadOnly Property TypeList As List(Of ExportTypeInfo)
        Get
            ' Every read makes sure the list exists, so callers never see Nothing.
            InitTypeList()
            Return mTypeList
        End Get
    End Property

    Public Shared ReadOnly Property CommonValueList As List(Of ExportValueBase)
        Get
            InitValueList()
            Return mCommonValueList
        End Get
    End Property

    Public Shared ReadOnly Property TypeValueList As List(Of ExportValueBase)
        Get
            InitValueList()
            Return mTypeValueList
        End Get
    End Property

    ''' <summary>
    ''' The order of the InitType calls is the order of TypeList. A class with several
    ''' ExportTypeAttributes adds one entry per attribute.
    ''' </summary>
    Private Shared Sub InitTypeList()
        If mTypeList Is Nothing Then
            mTypeList = New List(Of ExportTypeInfo)


            'For the new types:
            'Append a new line containing the type, like the following:

            ' 'Chamfer:
            InitType(GetType(TestStep.TestStepChamfer), TestStep.EnumTestStepType.Chamfer)

            InitType(GetType(TestStep.TestStepDimension), TestStep.EnumTestStepType.Dimension)
            InitType(GetType(TestStep.TestStepGeometricTolerance), TestStep.EnumTestStepType.GeometricTolerance)
            InitType(GetType(TestStep.TestStepSurface), TestStep.EnumTestStepType.Surface)
            InitType(GetType(TestStep.TestStepHole), TestStep.EnumTestStepType.Hole)
            InitType(GetType(TestStep.TestStepValue), TestStep.EnumTestStepType.Value)
            InitType(GetType(TestStep.TestStepText), TestStep.EnumTestStepType.Text)
            InitType(GetType(TestStep.TestStepHoleSimple), TestStep.EnumTestStepType.HoleSimple)

        End If
    End Sub

    Private Shared Sub InitValueList()
        ' mTypeValueList serves as the "built" flag; mCommonValueList is always created together
        ' with it.
        If mTypeValueList Is Nothing Then
            InitTypeList()

            mTypeValueList = New List(Of ExportValueBase)
            mCommonValueList = New List(Of ExportValueBase)

            ' Example: type A offers X and Y, and type B offers X and Z. After A, the type list is
            ' {X, Y}. B's X moves to common and Z is added, giving type {Y, Z} and common {X}. A
            ' third X is found in common and is not added again. The instance kept is the first
            ' one seen.
            For Each type In mTypeList
                For Each value In type.Values
                    Dim txTypeCommonValue = mTypeValueList.FirstOrDefault(Function(v) v.ID = value.ID)
                    If Not txTypeCommonValue Is Nothing Then
                        mTypeValueList.Remove(txTypeCommonValue)
                        mCommonValueList.Add(txTypeCommonValue)
                    Else
                        If mCommonValueList.LongCount(Function(v) v.ID = value.ID) = 0 Then
                            mTypeValueList.Add(value)
                        End If
                    End If
                Next value
            Next type

        End If
    End Sub

    ''' <summary>
    ''' Resets the type list to recreate it when asking again.
    ''' </summary>
    Public Shared Sub ResetTypeList()
        ' Clearing mTypeList forces new ExportTypeInfo instances, so their Values are rebuilt too.
        ' Instances that callers already hold keep their old lists.
        mTypeList = Nothing
        mTypeValueList = Nothing
        mCommonValueList = Nothing
    End Sub

    ''' <summary>
    ''' Initialisizes a new type info item.
    ''' </summary>
    ''' <param name="ObjectType">Object type of test step class.</param>
    ''' <param name="TestStepType">Test step type of the export type.</param>
    Private Shared Sub InitType(ObjectType As Type, TestStepType As TestStep.EnumTestStepType)
        ' inherit is True, so ExportTypeAttributes declared on base classes count as well.
        Dim attributes = ObjectType.GetCustomAttributes(GetType(ExportTypeAttribute), True)

        For Each attribute As ExportTypeAttribute In attributes
            Dim exportProperty As Reflection.PropertyInfo = Nothing
            Dim overwriteDimensionClassProperty As Reflection.PropertyInfo = Nothing
            If attribute.ExportPropertyName <> "" Then
                ' GetProperty returns Nothing when no public property has that name; the type info
                ' is still created, with ExportProperty Nothing.
                exportProperty = ObjectType.GetProperty(attribute.ExportPropertyName)
            End If
            If attribute.OverwriteDimensionClassProperty <> "" Then
                overwriteDimensionClassProperty = ObjectType.GetProperty(attribute.OverwriteDimensionClassProperty)
            End If
            Dim typeInfo As New ExportTypeInfo(attribute.ID, attribute.DisplayName, TestStepType, exportProperty, overwriteDimensionClassProperty, ObjectType)
            mTypeList.Add(typeInfo)
        Next attribute
    End Sub
#End Region

End Class
End Namespace
