' Finds the members of a given type that carry a DisplayTypeHelperAttribute and uses them to list,
' convert and classify display values. The constructor scans the type's public methods for a list
' function and a convert function, and its public properties for a type property. It then calls
' the list function once and caches the result. GetValueByType passes a type index to the convert
' function, and GetTypeIndex reads the type property from an instance. These two calls need the
' matching member to exist on the scanned type.
Imports System.Reflection

Namespace Talratra.Testplan.Common
    Public Class DisplayTypeHelper
        Private mValueList As IList
        Private mListMethod As MethodInfo
        Private mConvertMethod As MethodInfo
        Private mTypeProperty As PropertyInfo
        Public Sub New(ByVal DisplayType As Type)

            Dim tMethod As MethodInfo
            Dim vHelperAttributes() As DisplayTypeHelperAttribute
            Dim tProperty As PropertyInfo

            For Each tMethod In DisplayType.GetMethods

                ' Only the first attribute is read. If several members share a role, the last one
                ' scanned wins.
                vHelperAttributes = tMethod.GetCustomAttributes(GetType(DisplayTypeHelperAttribute), True)

                If vHelperAttributes.Length > 0 Then

                    Select Case vHelperAttributes(0).ElementType
                        Case DisplayTypeHelperAttribute.EnumElementType.ListFunction
                            mListMethod = tMethod
                        Case DisplayTypeHelperAttribute.EnumElementType.ConvertFunction
                            mConvertMethod = tMethod
                    End Select
                End If

            Next

            For Each tProperty In DisplayType.GetProperties()
                vHelperAttributes = tProperty.GetCustomAttributes(GetType(DisplayTypeHelperAttribute), True)

                If vHelperAttributes.Length > 0 Then

                    Select Case vHelperAttributes(0).ElementType
                        Case DisplayTypeHelperAttribute.EnumElementType.TypeProperty
                            mTypeProperty = tProperty
                    End Select
                End If
            Next

            If mListMethod IsNot Nothing Then
                ' The list function is invoked as a Shared method with no arguments. If no list
                ' function was found, ValueList stays Nothing.
                mValueList = mListMethod.Invoke(Nothing, Nothing)
            End If

        End Sub

        Public ReadOnly Property ValueList As IList
            Get
                Return mValueList
            End Get
        End Property

        Public Function GetValueByType(ByVal typeIndex As Object) As Object
            ' The convert function is called as a Shared method with typeIndex as its only
            ' argument.
            Return mConvertMethod.Invoke(Nothing, {typeIndex})
        End Function

        Public Function GetTypeIndex(ByVal Value As Object) As Object
            ' Reads the tagged property from the given instance. The property must take no index
            ' arguments.
            Return mTypeProperty.GetValue(Value, Nothing)
        End Function

    End Class
End Namespace
