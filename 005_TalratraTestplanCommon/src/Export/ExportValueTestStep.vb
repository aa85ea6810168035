' Represents an export value read through reflection from up to three PropertyInfo levels:
' ValueProperty, ChildProperty and NextChildProperty. The shorter constructors pass Nothing for
' the levels they omit. The full constructor also turns the optional translator type into an
' instance, once. The deepest property that is set decides the flags: an enum type means
' predefined values, and exactly String means a text source.
Imports System.Reflection
Imports Talratra.Testplan.Common.TestObjects

Namespace Talratra.Testplan.Common.Export

    Public Class ExportValueTestStep
        Inherits ExportValueBase

        Public Sub New(ID As Guid, DisplayName As String, CalculationShortName As String, IsNumber As Boolean, ValueTranslatorType As Type, ValueProperty As PropertyInfo, TypeInfo As ExportTypeInfo)
            ' Omits both child levels, passing ChildProperty as Nothing through the next
            ' constructor.
            Me.New(ID, DisplayName, CalculationShortName, IsNumber, ValueTranslatorType, ValueProperty, Nothing, TypeInfo)
        End Sub

        Public Sub New(ID As Guid, DisplayName As String, CalculationShortName As String, IsNumber As Boolean, ValueTranslatorType As Type, ValueProperty As PropertyInfo, ChildProperty As PropertyInfo, TypeInfo As ExportTypeInfo)
            ' Omits only the deepest level.
            Me.New(ID, DisplayName, CalculationShortName, IsNumber, ValueTranslatorType, ValueProperty, ChildProperty, Nothing, TypeInfo)
        End Sub

        Public Sub New(ID As Guid, DisplayName As String, CalculationShortName As String, IsNumber As Boolean, ValueTranslatorType As Type, ValueProperty As PropertyInfo, ChildProperty As PropertyInfo, NextChildProperty As PropertyInfo, TypeInfo As ExportTypeInfo)
            MyBase.New(ID, DisplayName, TypeInfo, CalculationShortName)

            _IsNumber = IsNumber
            ' The translator is built once here and is Nothing when no type was given or creation
            ' failed.
            _Translator = GetTranslatorFromType(ValueTranslatorType)
            _ValueProperty = ValueProperty
            _ChildProperty = ChildProperty
            _NextChildProperty = NextChildProperty
        End Sub


        Private _ValueType As EnumExportValueType = EnumExportValueType.TestStep
        Public Overrides ReadOnly Property ValueType As EnumExportValueType
            Get
                Return _ValueType
            End Get
        End Property

        Private _IsNumber As Boolean
        Public ReadOnly Property IsNumber As Boolean
            Get
                Return _IsNumber
            End Get
        End Property

        Private _Translator As TranslatorBase
        Public ReadOnly Property Translator As TranslatorBase
            Get
                Return _Translator
            End Get
        End Property

        Private _ValueProperty As PropertyInfo
        Public ReadOnly Property ValueProperty As PropertyInfo
            Get
                Return _ValueProperty
            End Get
        End Property

        Private _ChildProperty As PropertyInfo
        Public ReadOnly Property ChildProperty As PropertyInfo
            Get
                Return _ChildProperty
            End Get
        End Property

        Private _NextChildProperty As PropertyInfo
        Public ReadOnly Property NextChildProperty As PropertyInfo
            Get
                Return _NextChildProperty
            End Get
        End Property

        ''' <summary>
        ''' The type comes from NextChildProperty when set, then ChildProperty, otherwise from ValueProperty.
        ''' ValueProperty must not be Nothing.
        ''' </summary>
        Public Overrides ReadOnly Property HasPredefinedValues As Boolean
            Get
                Dim propType As Type = ValueProperty.PropertyType
                If ChildProperty IsNot Nothing Then
                    propType = ChildProperty.PropertyType
                End If
                If NextChildProperty IsNot Nothing Then
                    propType = NextChildProperty.PropertyType
                End If
                ' NextChildProperty wins even when ChildProperty is Nothing. For example, with a
                ' String ValueProperty, no ChildProperty and an enum NextChildProperty, the result
                ' is True.
                Return propType.IsEnum
            End Get
        End Property

        Public Overrides ReadOnly Property IsTextSource As Boolean
            Get
                Dim propType As Type = ValueProperty.PropertyType

                'Das bedeutet wohl, dass das Element nach dem Punkt übergeben wird.
                'Doch was ist das Element vor dem Punkt?
                'Ist das eine Properties direkt des TestPlanElem
                If ChildProperty IsNot Nothing Then
                    propType = ChildProperty.PropertyType
                End If

                'Ist das ein Element einer nächsten Ebene
                If NextChildProperty IsNot Nothing Then
                    propType = NextChildProperty.PropertyType
                End If

                ' This is an exact type comparison, so a property typed Object that holds strings
                ' yields False.
                Return propType Is GetType(String)
            End Get
        End Property

        Private Function GetTranslatorFromType(ValueTranslatorType As Type) As TranslatorBase
            Dim translator As TranslatorBase = Nothing
            If ValueTranslatorType IsNot Nothing Then
                Try
                    ' The type needs a public parameterless constructor. Without one,
                    ' GetConstructor returns Nothing and Invoke throws; a type not derived from
                    ' TranslatorBase makes DirectCast throw. Both exceptions are swallowed,
                    ' leaving the translator Nothing.
                    translator = DirectCast(ValueTranslatorType.GetConstructor(System.Type.EmptyTypes).Invoke(Nothing), TranslatorBase)
                Catch ex As Exception
                End Try
            End If
            ' Nothing tells users of Translator that no translation applies.
            Return translator
        End Function
    End Class



End Namespace
