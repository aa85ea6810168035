' Edits a custom tolerance made of a minimum, a maximum and a unit. Init stores the default values
' and fills the unit list. Enabling the control loads those defaults and disabling it clears the
' fields. Init must run before Enabled changes, because the handler reads the stored unit list.
Namespace Talratra.Testplan.Common
Public Class uctCustomTolerance

    Private mDefaultMinValue As Double

    Private mDefaultMaxValue As Double

    Private mDefaultUnit As Talratra.Testplan.Common.Units.Unit

    Private mUnitList As List(Of Talratra.Testplan.Common.Units.Unit)

    Public Sub Init(ByVal MinValue As Double, ByVal MaxValue As Double, ByVal Unit As Talratra.Testplan.Common.Units.Unit, ByVal UnitList As List(Of Talratra.Testplan.Common.Units.Unit))
        mDefaultMinValue = MinValue
        mDefaultMaxValue = MaxValue
        mDefaultUnit = Unit
        mUnitList = UnitList

        ' The unit objects themselves become the combo items, so SelectedItem gives back a Unit.
        cmbUnit.Items.AddRange(UnitList.ToArray)
    End Sub
    Public ReadOnly Property ToleranceInfo As CustomToleranceInfo
        Get
            Dim info As CustomToleranceInfo = Nothing
            ' A disabled control yields Nothing, meaning no custom tolerance is set.
            If Me.Enabled Then
                info = New CustomToleranceInfo
                info.MinValue = numMinValue.Value
                info.MaxValue = numMaxValue.Value
                ' This is Nothing when no unit is selected (index -1).
                info.Unit = cmbUnit.SelectedItem
            End If
            Return info
        End Get
    End Property

    Private Sub uctCustomTolerance_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Not Me.Enabled Then
            numMinValue.Value = 0
            numMaxValue.Value = 0
            cmbUnit.SelectedIndex = -1
            Exit Sub
        End If

        numMinValue.Value = mDefaultMinValue
        numMaxValue.Value = mDefaultMaxValue
        ' If the default unit is not offered, the first unit is chosen; an empty list leaves no
        ' selection.
        If mUnitList.Contains(mDefaultUnit) Then
            cmbUnit.SelectedItem = mDefaultUnit
            Exit Sub
        End If
        If cmbUnit.Items.Count > 0 Then
            cmbUnit.SelectedIndex = 0
        End If
    End Sub
End Class
End Namespace
