' Builds one vertical-grid row for a project parameter, with the parameter's display name as its
' caption and its current value as the row value. It then picks an in-place editor from the
' parameter's type. Each editor is created through the grid's own repository, so the grid holds
' the editor that the row uses.
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraEditors.Repository

Namespace Talratra.Testplan.Common.Project

    Public Class InputValueEditorRow
        Inherits EditorRow

#Region "Properties"
        Public Property Parameter As ProjectParameter
#End Region

#Region "Constructors"
        Public Sub New(ByVal parameter As ProjectParameter, ByVal grid As DevExpress.XtraVerticalGrid.VGridControl)
            Me.Parameter = parameter
            Me.Properties.Caption = parameter.Definition.DisplayName
            Me.Properties.Value = parameter.Value
            ' Parameter types other than Double, Integer, Bool and Date are given no RowEdit here.
            Select Case parameter.Definition.ParameterType
                Case EnumParameterType.Double
                    ' Every row adds its own new repository item to the grid, so no editor
                    ' settings are shared between rows.
                    Dim rep As RepositoryItemSpinEdit = TryCast(grid.RepositoryItems.Add("SpinEdit"), RepositoryItemSpinEdit)
                    ' Both numeric types limit spinning to the range -10000 to 10000.
                    rep.MinValue = -10000
                    rep.MaxValue = 10000
                    rep.IsFloatValue = True
                    Me.Properties.RowEdit = rep
                Case EnumParameterType.Integer
                    Dim rep As RepositoryItemSpinEdit = TryCast(grid.RepositoryItems.Add("SpinEdit"), RepositoryItemSpinEdit)
                    rep.MinValue = -10000
                    rep.MaxValue = 10000
                    ' Only whole numbers are allowed for Integer parameters, unlike the Double
                    ' case above.
                    rep.IsFloatValue = False
                    Me.Properties.RowEdit = rep
                Case EnumParameterType.Bool
                    Dim rep As RepositoryItemCheckEdit = TryCast(grid.RepositoryItems.Add("CheckEdit"), RepositoryItemCheckEdit)
                    Me.Properties.RowEdit = rep
                Case EnumParameterType.Date
                    Dim rep As RepositoryItemDateEdit = TryCast(grid.RepositoryItems.Add("DateEdit"), RepositoryItemDateEdit)
                    Me.Properties.RowEdit = rep
            End Select
        End Sub
#End Region

    End Class
End Namespace
