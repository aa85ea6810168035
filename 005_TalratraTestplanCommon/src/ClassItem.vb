' Shows one tolerance class record as a list view row whose text is the record's name and whose
' single subitem labels it as built in or user defined.
Imports System.Windows.Forms

Namespace Talratra.Testplan.Common
    Public Class ClassItem
        Inherits System.Windows.Forms.ListViewItem

#Region "Properties"
        Public Property ClassInfo As CommonTolerances.ClassInfo

#End Region

#Region "Constructors & Destructors"
        Public Sub New(ByVal ClassInfo As Talratra.Testplan.Common.CommonTolerances.ClassInfo)
            Me.ClassInfo = ClassInfo
            Me.Text = Me.ClassInfo.Name
            If (Me.ClassInfo.BuildIn) Then
                Me.SubItems.Add(My.Resources.Options_Tolerances_Global)
            Else
                Me.SubItems.Add(My.Resources.Options_Tolerances_User)
            End If
        End Sub

#End Region

#Region "Public Methods"
        ''' <summary>
        ''' Only the name is re-read; the subitem label chosen in the constructor stays as it was.
        ''' </summary>
        Public Sub Refresh()
            Me.Text = Me.ClassInfo.Name
        End Sub

#End Region

    End Class

End Namespace
