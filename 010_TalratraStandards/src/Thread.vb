' Holds one immutable thread definition whose values are all set by the constructor, which also
' builds a composite Id from them.
Option Strict On
Option Explicit On
Option Infer On

Public Class Thread

#Region "Properties"
	Public ReadOnly Property Id As String
	Public ReadOnly Property ClassId As String
	Public ReadOnly Property ClassName As LocalizationEntry
	Public ReadOnly Property Type As Int32
	Public ReadOnly Property Size As String
	Public ReadOnly Property TPIPitch As Double
	Public ReadOnly Property Name As String
	Public ReadOnly Property ThreadClass As String
	Public ReadOnly Property Depth As Double
	Public ReadOnly Property Runout As Double
#End Region

#Region "Constructors"
	Public Sub New(ClassId As String, ClassName As LocalizationEntry, Type As Int32, Size As String, TPIPitch As Double, Name As String, ThreadClass As String, Depth As Double, Runout As Double)
		Me.ClassId = ClassId
		Me.ClassName = ClassName
		Me.Type = Type
		Me.Size = Size
		Me.TPIPitch = TPIPitch
		Me.Name = Name
		Me.ThreadClass = ThreadClass
		Me.Depth = Depth
		Me.Runout = Runout

		' ThreadClass is joined without upper-casing, and "N5" uses the current culture. For
		' example, ClassId "m", Size "m6", pitch 1, class "6g" and name "m6x1" give
		' "M_M6_1.00000_6g_M6X1" where "." is the decimal separator. A Nothing ClassId, Size or
		' Name throws here.
		Me.Id = Me.ClassId.ToUpperInvariant & "_" & Me.Size.ToUpperInvariant & "_" & Me.TPIPitch.ToString("N5") & "_" & Me.ThreadClass & "_" & Me.Name.ToUpperInvariant
	End Sub
#End Region

#Region "Overrides"
	''' <summary>
	''' Text conversion shows only Name, not the Id.
	''' </summary>
	Public Overrides Function ToString() As String
		Return Me.Name
	End Function
#End Region

End Class
