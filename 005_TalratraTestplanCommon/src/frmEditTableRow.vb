' Dialog that lets a user edit a minimum, maximum and deviation value for one table row. A caller
' constructs it with an optional settings handler, calls Init to fill the three numeric controls,
' shows it, then reads the three properties after OK. Window position and size are restored under
' a fixed key at construction and saved on each move or resize once loading has finished.
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class frmEditTableRow

#Region " Properties etc "

    '-Form settings
    Private IsLoading As Boolean = True
    ''' <summary>
    ''' May be Nothing; every use is guarded, so the form then simply skips restoring and saving its
    ''' layout.
    ''' </summary>
    Private mFormSettingsHandler As SettingsHandler
    ''' <summary>
    ''' Key shared by restore and save, so the layout written here is the one restored the next time
    ''' the dialog opens.
    ''' </summary>
    Private Const FORM_NAME As String = "Testplan.EditTableRow"

#End Region

#Region " Constructors & Destructors "

    Public Sub New(FormSettingsHandler As SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo

        '-Save it to load and safe settings
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            ' Restoring before Load moves and resizes the form while IsLoading is still True, so
            ' those changes are not written straight back.
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

    End Sub

#End Region

#Region " Public Functions "

    Public Sub Init(MinValue As Double, MaxValue As Double, Deviation As Double)

        ' A NumericUpDown throws if its Value is set outside its Minimum to Maximum range, so
        ' callers must pass values the controls accept.
        Me.numMinValue.Value = MinValue
        Me.numMaxValue.Value = MaxValue
        Me.numDeviation.Value = Deviation

    End Sub

    Public ReadOnly Property MinValue As Double
        Get
            ' The control holds a Decimal, which is converted to Double on return.
            Return Me.numMinValue.Value
        End Get
    End Property

    Public ReadOnly Property MaxValue As Double
        Get
            Return Me.numMaxValue.Value
        End Get
    End Property

    Public ReadOnly Property Deviation As Double
        Get
            Return Me.numDeviation.Value
        End Get
    End Property

#End Region

#Region " Control Events "

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub frmEditTableRow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' From here on, location and size changes count as user actions and are saved.
        IsLoading = False
    End Sub

    Private Sub frmEditTableRow_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmEditTableRow_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

#End Region

End Class
End Namespace
