' Reads and writes Inventor document properties and lists which properties a drawing and the part
' or assembly it shows can supply. Writes go to the active document through an instance holding
' the application. Reads and listings are shared functions. A property's source type decides
' whether it is read from the drawing itself or from the drawing's first referenced document. Only
' property sets known to PropertySetDefinition are listed, and each listed entry records its name,
' set and source type so that GetPropertyValue can find the value again later.
Imports Inventor
Public Class FilePropertyHandler
    Private mInventorApplication As Inventor.Application
    Public Sub New(InventorApplication As Inventor.Application)
        mInventorApplication = InventorApplication
    End Sub

    Public Sub SetUserdefinedProperty(Name As String, Value As String)
        Dim usDefined As PropertySet
        ' The property set is looked up by its fixed identifier on whatever document is active
        ' when the call is made.
        usDefined = DirectCast(mInventorApplication.ActiveDocument, Inventor.Document).PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")

        Dim userDefProp As [Property]

        ' A failed lookup of a missing name is swallowed, so userDefProp stays Nothing and the
        ' property is created below instead of updated.
        Try
            userDefProp = usDefined.Item(Name)
        Catch ex As Exception

        End Try

        If userDefProp Is Nothing Then
            userDefProp = usDefined.Add(Value, Name)
        Else
            userDefProp.Value = Value
        End If
    End Sub

    Public Shared Function GetPropertyValue(sourceInfo As PropertySourceInfo, document As Inventor.Document) As String
        Return GetPropertyValue(sourceInfo.Name, sourceInfo.Source, sourceInfo.PropertySet, document)
    End Function

    Public Shared Function GetPropertyValue(exportProperty As ExportPropertyInfo, document As Inventor.Document) As String
        Return GetPropertyValue(exportProperty.Name, exportProperty.Source, exportProperty.PropertySet, document)
    End Function

    ''' <summary>
    ''' Returns "" when no document matches the source type, or when the property lookup or
    ''' conversion fails inside the Try.
    ''' </summary>
    Public Shared Function GetPropertyValue(name As String, source As PropertySource, propertyset As PropertySetDefinition, document As Inventor.Document) As String
        Dim propertyValue As String = ""

        Dim doc As Inventor.Document = GetDocumentBySourceType(source.SourceType, document)
        If doc IsNot Nothing Then
            Dim inventorPropertySet As PropertySet = doc.PropertySets(propertyset.InternalName)
            Dim inventorProperty As [Property]
            Try
                inventorProperty = inventorPropertySet(name)
                ' Doubles are formatted with en-US culture so the decimal separator is a point on
                ' any system, e.g. 2.5 gives "2.5", never "2,5".
                If inventorProperty.Value IsNot Nothing AndAlso TypeOf (inventorProperty.Value) Is Double Then
                    propertyValue = CDbl(inventorProperty.Value).ToString(System.Globalization.CultureInfo.GetCultureInfo("en-US"))
                Else
                    propertyValue = CStr(inventorProperty.Value)
                End If
            Catch ex As Exception

            End Try
        End If

        Return propertyValue
    End Function

    ''' <summary>
    ''' Drawing sources read the given document and PartAssembly sources read its first referenced
    ''' document; any other type, or a drawing with no references, yields Nothing.
    ''' </summary>
    Private Shared Function GetDocumentBySourceType(SourceType As EnumPropertySourceType, document As Inventor.Document) As Inventor.Document
        Dim doc As Inventor.Document
        Select Case SourceType
            Case EnumPropertySourceType.Drawing
                doc = document
            Case EnumPropertySourceType.PartAssembly
                Dim CdocumentInfo = GetChildDocument(document)
                If CdocumentInfo IsNot Nothing Then
                    doc = CdocumentInfo
                End If
        End Select

        Return doc
    End Function

    ''' <summary>
    ''' Only a drawing has a child here, and only its first referenced document is returned, so a
    ''' drawing of several models exposes just one.
    ''' </summary>
    Private Shared Function GetChildDocument(document As Inventor.Document) As Inventor.Document
        If document IsNot Nothing AndAlso document.DocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
            Dim drawDoc As DrawingDocument
            drawDoc = DirectCast(document, DrawingDocument)

            For Each doc As Inventor.Document In drawDoc.ReferencedDocuments
                Return doc
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Lists the active document's properties followed by those of its first referenced document;
    ''' with no active document the list is empty.
    ''' </summary>
    Public Shared Function GetPropertySourceList(InventorApplication As Inventor.Application) As List(Of PropertySourceInfo)
        Dim Sources As New List(Of PropertySourceInfo)
        If InventorApplication.ActiveDocument IsNot Nothing Then
            Sources = GetPropertySourceList(DirectCast(InventorApplication.ActiveDocument, Inventor.Document))

            Dim CdocumentInfo = GetChildDocument(InventorApplication.ActiveDocument)
            If CdocumentInfo IsNot Nothing Then
                Sources.AddRange(GetPropertySourceList(CdocumentInfo))
            End If
        End If
        Return Sources
    End Function

    ''' <summary>
    ''' Same result as the overload above, but for a document passed in rather than the active one.
    ''' </summary>
    Public Shared Function GetPropertySourceList2(Document As Inventor.Document) As List(Of PropertySourceInfo)
        Dim Sources As New List(Of PropertySourceInfo)
        If Document IsNot Nothing Then
            Sources = GetPropertySourceList(Document)

            Dim CdocumentInfo = GetChildDocument(Document)
            If CdocumentInfo IsNot Nothing Then
                Sources.AddRange(GetPropertySourceList(CdocumentInfo))
            End If
        End If

        Return Sources
    End Function

    Private Shared Function GetPropertySourceList(Document As Inventor.Document) As List(Of PropertySourceInfo)
        Dim Sources As New List(Of PropertySourceInfo)

        Dim props As PropertySet
        Dim prop As [Property]
        Dim index As Integer

        Dim SourceinfoItem As PropertySourceInfo
        Dim sourceType As EnumPropertySourceType
        ' Parts and assemblies share one source type and drawings get another; other document
        ' types keep the enum's default value.
        Select Case Document.DocumentType
            Case DocumentTypeEnum.kAssemblyDocumentObject
                sourceType = EnumPropertySourceType.PartAssembly
            Case DocumentTypeEnum.kDrawingDocumentObject
                sourceType = EnumPropertySourceType.Drawing
            Case DocumentTypeEnum.kPartDocumentObject
                sourceType = EnumPropertySourceType.PartAssembly
        End Select

        For Each props In Document.PropertySets
            Dim InternalName As String = props.InternalName
            'Es werden nur Eigenschaftsgruppen verwendet, die in den Einstellungen definiert sind.
            'Andere werden ignoriert
            Dim PropertySet As PropertySetDefinition = PropertySetDefinition.GetByName(InternalName)
            If PropertySet IsNot Nothing Then
                ' Inventor property collections are 1-based, so the loop runs from 1 to Count.
                For index = 1 To props.Count
                    prop = props.Item(index)

                    SourceinfoItem = New PropertySourceInfo(prop.Name, PropertySet, TestPlan.PropertySource.GetByType(sourceType))
                    Sources.Add(SourceinfoItem)
                Next index
            End If
        Next props

        Return Sources
    End Function
End Class
