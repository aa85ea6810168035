''' <summary>
''' Stores and reads named values on Inventor objects inside a single attribute set named
''' TPAUTOMATION. Every public member goes through GetAttribute, which gets the set via
''' GetAttributeSet and GetAttributeSets. GetAttributeSets reads the object's AttributeSets property
''' by reflection, so any object type can be passed. The getters and Exists only look values up, and
''' they return defaults when the object's sets, the TPAUTOMATION set or the attribute are absent.
''' The setters pass Create as True, so the set and the attribute are added on the first write.
''' </summary>
Public Class AttributeHelper

    ''' <summary>
    ''' Never creates anything; the result is True only when both the TPAUTOMATION set and the named
    ''' attribute already exist.
    ''' </summary>
    Public Shared Function Exists(ByVal AttributeName As String, ByVal InventorObject As Object) As Boolean
        Return Not (GetAttribute(AttributeName, InventorObject) Is Nothing)
    End Function

    Public Shared Function IsType(ByVal AttributeName As String, ByVal InventorObject As Object, ByVal Type As Inventor.ValueTypeEnum) As Boolean

        ' An absent attribute reports False for every type rather than raising.
        IsType = False

        Dim oAttribute As Inventor.Attribute
        oAttribute = GetAttribute(AttributeName, InventorObject)
        If Not oAttribute Is Nothing Then
            IsType = oAttribute.ValueType = Type
        End If

    End Function

    Public Shared Function GetStringValue(ByVal AttributeName As String, ByVal InventorObject As Object) As String

        ' A missing attribute yields an empty string, so callers cannot tell "absent" from a
        ' stored empty value.
        GetStringValue = ""

        Dim ValueObject As Object
        ValueObject = GetValue(AttributeName, InventorObject)

        If Not ValueObject Is Nothing Then
            GetStringValue = Convert.ToString(ValueObject)
        End If

    End Function

    Public Shared Function GetIntValue(ByVal AttributeName As String, ByVal InventorObject As Object) As Integer

        ' -1 is returned both when the attribute is missing and when its value will not convert,
        ' for example a stored "abc"; a stored "42" gives 42.
        GetIntValue = -1

        Dim ValueObject As Object
        ValueObject = GetValue(AttributeName, InventorObject)
        If Not ValueObject Is Nothing Then
            Try
                ' Conversion errors are swallowed so the -1 default survives.
                GetIntValue = Convert.ToInt32(ValueObject)
            Catch oEx As Exception
            End Try
        End If

    End Function

    Public Shared Function GetBoolValue(ByVal AttributeName As String, ByVal InventorObject As Object) As Integer

        Dim bValue As Boolean = False

        Dim ValueObject As Object
        ValueObject = GetValue(AttributeName, InventorObject)
        If Not ValueObject Is Nothing Then
            ' A stored 1 reads back as True and 0 as False; this conversion has no Try, so a value
            ' Convert.ToBoolean rejects, such as the text "yes", raises to the caller.
            bValue = Convert.ToBoolean(ValueObject)
        End If

        Return bValue

    End Function

    Public Shared Sub SetStringValue(ByVal AttributeName As String, ByVal Value As String, ByVal InventorObject As Object)

        Dim oAttribute As Inventor.Attribute
        ' On the first write the attribute is added as a string type with an empty initial value,
        ' and it is then overwritten below; an existing attribute is reused whatever its type.
        oAttribute = GetAttribute(AttributeName, InventorObject, True, Inventor.ValueTypeEnum.kStringType, "")
        If Not oAttribute Is Nothing Then
            oAttribute.Value = Value
        End If

    End Sub

    Public Shared Sub SetIntValue(ByVal AttributeName As String, ByVal Value As Integer, ByVal InventorObject As Object)

        Dim oAttribute As Inventor.Attribute
        ' A new attribute starts at -1, matching GetIntValue's missing-value default, before Value
        ' is written.
        oAttribute = GetAttribute(AttributeName, InventorObject, True, Inventor.ValueTypeEnum.kIntegerType, -1)
        If Not oAttribute Is Nothing Then
            oAttribute.Value = Value
        End If

    End Sub

    Public Shared Sub SetBoolValue(ByVal AttributeName As String, ByVal Value As Boolean, ByVal InventorObject As Object)

        Dim oAttribute As Inventor.Attribute
        oAttribute = GetAttribute(AttributeName, InventorObject, True, Inventor.ValueTypeEnum.kBooleanType, 0)
        If Not oAttribute Is Nothing Then
            ' The Boolean is stored as the integer 1 or 0, which GetBoolValue turns back into True
            ' or False.
            oAttribute.Value = Convert.ToInt32(Value)
        End If

    End Sub

    ''' <summary>
    ''' Shared lookup behind all getters; it returns Nothing when the object, set or attribute is
    ''' absent.
    ''' </summary>
    Private Shared Function GetValue(ByVal AttributeName As String, ByVal InventorObject As Object) As Object

        GetValue = Nothing

        Dim oAttribute As Inventor.Attribute
        oAttribute = GetAttribute(AttributeName, InventorObject)
        If Not oAttribute Is Nothing Then
            GetValue = oAttribute.Value
        End If

    End Function

    Private Shared Function GetAttribute(ByVal AttributeName As String, ByVal InventorObject As Object) As Inventor.Attribute
        ' With Create False, the type and initial value arguments are never used.
        Return GetAttribute(AttributeName, InventorObject, False, Inventor.ValueTypeEnum.kStringType, "")
    End Function

    Private Shared Function GetAttribute(ByVal AttributeName As String, ByVal InventorObject As Object, ByVal Create As Boolean, ByVal Type As Inventor.ValueTypeEnum, ByVal Value As Object) As Inventor.Attribute
        GetAttribute = Nothing

        Dim oAttributeSet As Inventor.AttributeSet
        oAttributeSet = GetAttributeSet(InventorObject, Create)
        If Not oAttributeSet Is Nothing Then
            ' An existing attribute is returned without checking that its value type matches Type.
            If oAttributeSet.NameIsUsed(AttributeName) Then
                GetAttribute = oAttributeSet.Item(AttributeName)
            ElseIf Create Then
                GetAttribute = oAttributeSet.Add(AttributeName, Type, Value)
            End If
        End If

    End Function

    Private Shared Function GetAttributeSet(ByVal InventorObject As Object, ByVal Create As Boolean) As Inventor.AttributeSet
        GetAttributeSet = Nothing

        Dim oAttributeSets As Inventor.AttributeSets
        oAttributeSets = GetAttributeSets(InventorObject)
        If Not oAttributeSets Is Nothing Then
            ' The set name is fixed, so all values this class writes on one object share a single
            ' set.
            If oAttributeSets.NameIsUsed("TPAUTOMATION") Then
                GetAttributeSet = oAttributeSets.Item("TPAUTOMATION")
            ElseIf Create Then
                GetAttributeSet = oAttributeSets.Add("TPAUTOMATION", False)
            End If
        End If

    End Function

    Private Shared Function GetAttributeSets(ByVal InventorObject As Object) As Inventor.AttributeSets
        GetAttributeSets = Nothing

        ' ----------------------------------------
        ' Get type of InventorObject
        Dim oType As Type
        ' A Nothing object throws here, because this call is outside the Try.
        oType = InventorObject.GetType()

        ' ----------------------------------------
        ' Check for AttributeSets
        Try
            ' Late-bound property read; if the object has no AttributeSets property or the call
            ' fails, the exception is swallowed and Nothing is returned, so unsupported objects
            ' behave as having no attributes.
            GetAttributeSets = oType.InvokeMember("AttributeSets", Reflection.BindingFlags.GetProperty, Nothing, InventorObject, Nothing)
        Catch ex As Exception

        End Try

    End Function

    Public Shared Sub DeleteAttributeSet(ByVal InventorObject As Object)

        Dim oAttributeSet As Inventor.AttributeSet = Nothing

        ' Passes False so deleting never creates the set first; the call does nothing when the set
        ' is absent.
        oAttributeSet = GetAttributeSet(InventorObject, False)
        If Not oAttributeSet Is Nothing Then
            oAttributeSet.Delete()
        End If

    End Sub

    Public Shared Sub DeleteAttribute(ByVal InventorObject As Object, ByVal AttributeName As String)

        Dim oAttribute As Inventor.Attribute = Nothing

        ' Removes only this attribute and leaves the rest of the set in place; it does nothing
        ' when the attribute is missing.
        oAttribute = GetAttribute(AttributeName, InventorObject)
        If Not oAttribute Is Nothing Then
            oAttribute.Delete()
        End If

    End Sub

End Class
