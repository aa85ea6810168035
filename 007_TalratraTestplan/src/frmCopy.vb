Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.TestplanTypes
Imports Talratra.Testplan.Common.Forms

Public Class frmCopy

#Region "Fields"

    ''' <summary>
    ''' WICHTIG: Wird benötigt, um festzustellen, ob das Form noch geladen wird oder das Laden des Forms schon abgeschlossen ist.
    ''' </summary>
    ''' <remarks>
    ''' <example>
    ''' <para>Das wird hauptsächlich benötigt, um zu verhindern, dass mehrfach die Form-Settings gespeichert werden, obwohl sich beim Form-Laden das Formular noch bewegt wird.</para>
    ''' </example>
    ''' </remarks>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    ''' <summary>
    ''' Window settings are stored under this key, so renaming it drops the saved position and size.
    ''' </summary>
    Private Const FORM_NAME As String = "Inventor.Copy"

#End Region 'Fields

#Region "Constructors"

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.Resources.logo

        ' Einstellungen wiederherstellen
        mFormSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)

        ' Turns the literal "{\n}" marker in the resource text into a real line break.
        lblMessage.Text = My.Resources.Copy_Heading.Replace("{\n}", ControlChars.NewLine)

        cmbSourceTestplan.Items.AddRange(TestplanTypeHandler.Instance.GetAll.ToArray)
        ' If ActiveType is not among the items, nothing is selected and OK stays disabled.
        If cmbSourceTestplan.Items.Count > 0 Then cmbSourceTestplan.SelectedItem = TestplanTypeHandler.Instance.ActiveType
        cmbTargetTestplan.Items.AddRange(TestplanTypeHandler.Instance.GetAll.ToArray)
        ' The first target may equal the source, which leaves OK disabled until the user picks
        ' another target.
        If cmbTargetTestplan.Items.Count > 0 Then cmbTargetTestplan.SelectedIndex = 0

        ' With empty lists no SelectedIndexChanged fires, so the OK state is set explicitly here.
        UpdateButtonStatus()
    End Sub

#End Region 'Constructors

#Region "Properties"

    Public ReadOnly Property SelectedSourceTestplan() As TestplanType
        Get
            Return cmbSourceTestplan.SelectedItem
        End Get
    End Property
    Public ReadOnly Property SelectedTargetTestplan() As TestplanType
        Get
            Return cmbTargetTestplan.SelectedItem
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of CopyProjectParameter.
    ''' </summary>
    Public ReadOnly Property CopyProjectParameter() As Boolean
        Get
            Return chkCopyProjectParameter.Checked
        End Get
    End Property

#End Region 'Properties

#Region "Events"

    Private Sub frmCopy_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Restoring settings in the constructor moves and resizes the form. Saving only starts
        ' from Load, so those moves don't overwrite the stored position.
        IsLoading = False
    End Sub

    Private Sub frmCopy_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            ' Einstellungen speichern
            If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmCopy_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then
            ' Einstellungen speichern
            If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

#End Region 'Events

#Region "Methods"

    Private Sub cmbSourceTestplan_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSourceTestplan.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub cmbTargetTestplan_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTargetTestplan.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub UpdateButtonStatus()
        btnOK.Enabled = False
        Dim sourceTestplan As TestplanType = cmbSourceTestplan.SelectedItem
        Dim targetTestplan As TestplanType = cmbTargetTestplan.SelectedItem

        ' IsNot compares references, so OK is enabled only when both boxes have a selection and
        ' they hold different objects.
        If sourceTestplan IsNot Nothing AndAlso targetTestplan IsNot Nothing AndAlso sourceTestplan IsNot targetTestplan Then
            btnOK.Enabled = True
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

#End Region 'Methods

End Class
