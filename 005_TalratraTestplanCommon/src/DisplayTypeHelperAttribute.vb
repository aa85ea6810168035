' Tags a method or property with the role it plays for DisplayTypeHelper, which looks up these
' roles by reflection.
Namespace Talratra.Testplan.Common
    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Method, AllowMultiple:=False)> _
    Public Class DisplayTypeHelperAttribute
        Inherits Attribute

        Private _ElementType As EnumElementType
        ''' <summary>
        ''' DisplayTypeHelper checks ListFunction and ConvertFunction only on methods, and
        ''' TypeProperty only on properties.
        ''' </summary>
        Public Enum EnumElementType
            ListFunction
            ConvertFunction
            TypeProperty
        End Enum

        Public Sub New(ByVal ElementType As EnumElementType)
            _ElementType = ElementType
        End Sub

        Public ReadOnly Property ElementType As EnumElementType
            Get
                Return _ElementType
            End Get
        End Property

    End Class
End Namespace
