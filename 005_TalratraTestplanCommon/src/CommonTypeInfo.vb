' Two lookup classes pair a stored key with a display name for selection lists: one for the yes/no
' full-depth choice and one for thread standard classes. Each class builds its list lazily on the
' first GetList call and caches it in a shared field, so later calls and every GetByClass lookup
' return the same instances. GetByClass searches that cached list and returns Nothing when no
' entry matches. Members marked with DisplayTypeHelperAttribute carry the role named in the
' attribute: key property, list function or convert function.
Namespace Talratra.Testplan.Common

''' <summary>
''' Informationen, die für die Auswahl verschiedener Thread-Full-Depth Optionen (Ja/Nein)
''' angezeigt werden
''' </summary>
''' <remarks>
''' </remarks>
Public Class ThreadFullDepthTypeInfo

    ''' <summary>
    ''' Shared by all callers; it stays Nothing until GetList first runs, and after that it holds
    ''' exactly two entries.
    ''' </summary>
    Private Shared mList As List(Of ThreadFullDepthTypeInfo)
    Private _FullDepthType As EnumThreadFullDepthType
    Private _DisplayName As String

    Public Sub New(ByVal FullDepthType As EnumThreadFullDepthType, ByVal DisplayName As String)
        _FullDepthType = FullDepthType
        _DisplayName = DisplayName
    End Sub

    <DisplayTypeHelperAttribute(DisplayTypeHelperAttribute.EnumElementType.TypeProperty)>
    Public ReadOnly Property FullDepthType As EnumThreadFullDepthType
        Get
            Return _FullDepthType
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return _DisplayName
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    <DisplayTypeHelperAttribute(DisplayTypeHelperAttribute.EnumElementType.ListFunction)>
    Public Shared Function GetList() As List(Of ThreadFullDepthTypeInfo)
        If mList Is Nothing Then
            mList = New List(Of ThreadFullDepthTypeInfo)

            ' Adding No before Yes fixes the order in which the choices are listed.
            mList.Add(New ThreadFullDepthTypeInfo(EnumThreadFullDepthType.No, My.Resources.ThreadFullDepth_No))
            mList.Add(New ThreadFullDepthTypeInfo(EnumThreadFullDepthType.Yes, My.Resources.ThreadFullDepth_Yes))
        End If

        Return mList
    End Function

    <DisplayTypeHelperAttribute(DisplayTypeHelperAttribute.EnumElementType.ConvertFunction)>
    Public Shared Function GetByClass(ByVal FullDepthType As EnumThreadFullDepthType) As ThreadFullDepthTypeInfo
        ' Matches by enum value; because the list is fixed, any value other than No or Yes yields
        ' Nothing.
        Return GetList.FirstOrDefault(Function(t) t.FullDepthType = FullDepthType)
    End Function

End Class

''' <summary>
''' Informationen, die für die Auswahl verschiedener Gewindestandards angezeigt werden
''' </summary>
''' <remarks>
''' Verwendet die Thread Standardklasse 
''' </remarks>
Public Class ThreadTypeInfo

    Private Shared mList As List(Of ThreadTypeInfo)

    Private _ThreadClass As String
    Private _DisplayName As String

    Public Sub New(ByVal ClassId As String, ByVal DisplayName As String)
        _ThreadClass = ClassId
        _DisplayName = DisplayName
    End Sub

    <DisplayTypeHelperAttribute(DisplayTypeHelperAttribute.EnumElementType.TypeProperty)>
    Public ReadOnly Property ThreadClass() As String
        Get
            Return _ThreadClass
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return _DisplayName
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    <DisplayTypeHelperAttribute(DisplayTypeHelperAttribute.EnumElementType.ListFunction)>
    Public Shared Function GetList() As List(Of ThreadTypeInfo)
        If mList Is Nothing Then
            mList = New List(Of ThreadTypeInfo)

            ' Holds the upper-cased IDs already added, so class IDs that differ only in case
            ' produce one entry; the first thread seen keeps its own spelling and class name.
            Dim IdList As New List(Of String)
            For Each Thread As Standards.Thread In Standards.Calculator.GetThreads
                If Not IdList.Contains(Thread.ClassId.ToUpperInvariant) Then
                    mList.Add(New ThreadTypeInfo(Thread.ClassId, Thread.ClassName.ToString()))
                    IdList.Add(Thread.ClassId.ToUpperInvariant)
                End If
            Next
        End If

        Return mList
    End Function

    <DisplayTypeHelperAttribute(DisplayTypeHelperAttribute.EnumElementType.ConvertFunction)>
    Public Shared Function GetByClass(ByVal ClassId As String) As ThreadTypeInfo
        ' Only the argument is trimmed, and the comparison ignores case, so " m6 " finds a stored
        ' "M6"; a stored ID with surrounding spaces never matches, and no match returns Nothing.
        Return GetList.FirstOrDefault(Function(t) String.Equals(t.ThreadClass, Trim(ClassId), System.StringComparison.OrdinalIgnoreCase))
    End Function
End Class
End Namespace
