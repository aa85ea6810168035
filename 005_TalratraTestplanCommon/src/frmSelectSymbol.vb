' Shows one flat button per symbol, drawn in a dedicated symbol font, and returns the symbol the
' user clicks. The caller passes a SymbolInfo list to Init, shows the form and reads
' SelectedSymbol when the result is OK. Window size and position are restored from and saved to a
' settings handler under a fixed key. IsLoading stays true until Load, so the restore done in the
' constructor is not written straight back.
Imports Talratra.Testplan.Common.Symbols
Imports Talratra.Testplan.Common

Namespace Talratra.Testplan.Common
Public Class frmSelectSymbol

    Private mSymbolFont As Font
    Private mSelectedSymbol As SymbolInfo
    Private IsLoading As Boolean
    Private mFormSettingsHandler As Forms.SettingsHandler
    Private Const FORM_NAME As String = "Testplan.SelectSymbol"

    Public Sub New(FormSettingsHandler As Forms.SettingsHandler)

        IsLoading = True
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        mSymbolFont = New Font("Y14.5M-2009", 10.0F)
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    ''' <summary>
    ''' Tag carries the SymbolInfo for ButtonClick. Value shows its intended glyph only in the
    ''' symbol font. Calling Init twice adds a second set of buttons.
    ''' </summary>
    Public Sub Init(Symbols As List(Of SymbolInfo))

        For Each Sym In Symbols
            Dim MyButton As New Button
            MyButton.FlatStyle = FlatStyle.Flat
            MyButton.Font = mSymbolFont
            MyButton.Size = New Size(30, 30)
            MyButton.Text = Sym.Value
            MyButton.Tag = Sym
            flowMain.Controls.Add(MyButton)
            AddHandler MyButton.Click, AddressOf ButtonClick
        Next
    End Sub

    ''' <summary>
    ''' Stays Nothing unless a button was clicked, so closing the form any other way leaves it
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedSymbol As SymbolInfo
        Get
            Return mSelectedSymbol
        End Get
    End Property

    Private Sub ButtonClick(sender As Object, e As EventArgs)

        mSelectedSymbol = CType(CType(sender, Button).Tag, SymbolInfo)
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub frmSelectSymbol_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmSelectSymbol_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If IsLoading = False Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This form created the font, so it disposes it here.
    ''' </summary>
    Private Sub frmSelectSymbol_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If mSymbolFont IsNot Nothing Then
            mSymbolFont.Dispose()
            mSymbolFont = Nothing
        End If
    End Sub

    Private Sub frmSelectSymbol_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If IsLoading = False Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub
End Class
End Namespace
