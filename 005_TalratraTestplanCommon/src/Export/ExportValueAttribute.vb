' Defines an attribute that can be placed several times on one property, with each placement
' describing one exported value. That value has a GUID, a type id string, a display name, a
' calculation short name, a number flag and an optional translator type. The shorter constructors
' pass their arguments on to the full one, filling IsNumber with False and the translator type
' with Nothing. The full constructor resolves the display name from the project resources once.
' All values are fixed at construction and exposed read-only.
Imports NCalc
Imports Talratra.Testplan.Common.Properties
Imports Talratra.Testplan.Common.TestObjects

Namespace Talratra.Testplan.Common.Export
    ''' <summary>
    ''' AllowMultiple lets one property declare several export values, each distinguished by its own
    ''' ID.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=True)>
    Public Class ExportValueAttribute
        Inherits Attribute

        '''<param name="ResourceName">- Name der Resource in den Ressourcen von Testplan.Common (My.Resources.Resources)</param>
        Public Sub New(ID As String, TypeID As String, ResourceName As String, CalculationShortName As String)
            ' Chains to the full constructor with IsNumber False and no translator type.
            Me.New(ID, TypeID, ResourceName, CalculationShortName, False, Nothing)
        End Sub

        '''<param name="ResourceName">- Name der Resource in den Ressourcen von Testplan.Common (My.Resources.Resources)</param>
        Public Sub New(ID As String, TypeID As String, ResourceName As String, CalculationShortName As String, ValueTranslatorType As Type)
            ' Chains with IsNumber False.
            Me.New(ID, TypeID, ResourceName, CalculationShortName, False, ValueTranslatorType)
        End Sub

        '''<param name="ResourceName">- Name der Resource in den Ressourcen von Testplan.Common (My.Resources.Resources)</param>
        Public Sub New(ID As String, TypeID As String, ResourceName As String, CalculationShortName As String, IsNumber As Boolean)
            ' Chains with no translator type.
            Me.New(ID, TypeID, ResourceName, CalculationShortName, IsNumber, Nothing)
        End Sub

        Public Sub New(ID As String, TypeID As String, ResourceName As String, CalculationShortName As String, IsNumber As Boolean, ValueTranslatorType As Type)
            ' New Guid throws a FormatException for a string that is not in GUID format, so a
            ' malformed ID fails only when the attribute is instantiated through reflection.
            _ID = New Guid(ID)
            _ValueType = TypeID
            _IsNumber = IsNumber
            ' Only the Type is stored, not an instance of it, and it may be Nothing.
            _ValueTranslatorType = ValueTranslatorType


            Dim _ValueDisplayName As String = My.Resources.ResourceManager.GetString(ResourceName)
            ' GetString returns Nothing for an unknown resource name, and in VB Nothing = "" is
            ' True, so a missing resource and an empty one both fall back to the not-found text.
            If _ValueDisplayName = "" Then
                _ValueDisplayName = My.Resources.ExportValue_NotFound
            End If
            _DisplayName = _ValueDisplayName
            _CalculationShortName = CalculationShortName

        End Sub

        Private _ID As Guid

        Public ReadOnly Property ID As Guid
            Get
                Return _ID
            End Get
        End Property

        Private _ValueType As String

        Public ReadOnly Property ValueType As String
            Get
                Return _ValueType
            End Get
        End Property


        Private _DisplayName As String

        Public ReadOnly Property DisplayName As String
            Get
                Return _DisplayName
            End Get
        End Property

        Private _IsNumber As Boolean
        Public ReadOnly Property IsNumber As Boolean
            Get
                Return _IsNumber
            End Get
        End Property

        Private _ValueTranslatorType As Type
        Public ReadOnly Property ValueTranslatorType As Type
            Get
                Return _ValueTranslatorType
            End Get
        End Property

        Private _CalculationShortName As String
        Public ReadOnly Property CalculationShortName As String
            Get
                Return _CalculationShortName
            End Get
        End Property

    End Class

End Namespace
