' A user control for editing one string value in a text box that is built in code and docked into
' the first cell of tlpMain. Setting Value writes the text box, and every text change copies the
' text back and raises DataChanged. Activated switches the box between editable and read-only, and
' ErrorActive shows picError in the top-right corner.
Imports System.ComponentModel

Namespace Talratra.Testplan.Common.TestStep
Public Class uctISODeviationValue

    Private TextBox As TextBox

    Private IsActive As Boolean = False
    Private IsErrorActive As Boolean
    Private mCurrentValue As String

    Public Event DataChanged()

    Public Sub New()
        InitializeComponent()

        ' DisplayTextBox has to run after InitializeComponent, which creates tlpMain, and before
        ' the AddHandler lines, because TextBox is Nothing until it runs.
        DisplayTextBox()

        AddHandler TextBox.KeyPress, AddressOf TextBox_KeyPress
        AddHandler TextBox.LostFocus, AddressOf TextBox_LostFocus
        AddHandler TextBox.TextChanged, AddressOf TextBox_TextChanged
    End Sub

    Public Property Activated As Boolean
        Set(value As Boolean)
            IsActive = value
            TextBox.ReadOnly = Not IsActive
        End Set
        Get
            Return IsActive
        End Get
    End Property

    Public Property Value As String
        Set(value As String)
            mCurrentValue = value

            ' Assigning Text fires TextChanged, which raises DataChanged, so changing the value
            ' from code also notifies listeners when the text differs.
            DisplayData()
        End Set
        Get
            Return mCurrentValue
        End Get
    End Property

    Public Property ErrorActive As Boolean
        Set(value As Boolean)
            IsErrorActive = value

            DisplayErrorNotifier()
        End Set
        Get
            Return IsErrorActive
        End Get
    End Property

    Private Sub DisplayData()
        TextBox.Text = mCurrentValue
    End Sub

    Private Sub DisplayTextBox()
        If TextBox Is Nothing Then
            TextBox = New TextBox
            TextBox.Dock = DockStyle.Fill
            TextBox.ReadOnly = Not IsActive
            tlpMain.Controls.Add(TextBox)
            tlpMain.SetCellPosition(TextBox, New TableLayoutPanelCellPosition(0, 0))
        End If
    End Sub

    Private Sub DisplayErrorNotifier()
        picError.Visible = IsErrorActive
        picError.BringToFront()
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAsc As Int32

        KeyAsc = Asc(e.KeyChar)
        ' Digits, comma, ASCII letters, backspace, Ctrl+V and Ctrl+C get through, and any other
        ' key is dropped. For example, '.' (46) and space (32) are swallowed.
        If KeyAsc < 48 Or KeyAsc > 57 Then ' 48-57 = Numerisch 0-9
            If KeyAsc <> 44 And KeyAsc <> 8 And KeyAsc <> 22 And KeyAsc <> 3 Then ' 44 = Komma; 8 = Backspace; 22 = Ctrl + V; 3 = Ctrl + C
                If KeyAsc < 65 Or KeyAsc > 90 Then ' Nein: 65-90 = Buchstaben A-Z
                    If KeyAsc < 97 Or KeyAsc > 122 Then ' Nein: 97-122 = Buchstaben a-z
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox_LostFocus(sender As Object, e As EventArgs)
    End Sub

    Private Sub TextBox_TextChanged(sender As Object, e As EventArgs)
        mCurrentValue = TextBox.Text

        RaiseEvent DataChanged()
    End Sub

    Private Sub uctISODeviationValue_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If TextBox IsNot Nothing Then
            picError.Top = 4
            ' This puts the icon 4 pixels in from the right edge, so a width of 200 with a
            ' 16-pixel icon gives Left 180.
            picError.Left = Me.Width - picError.Width - 4
        End If
    End Sub
End Class
End Namespace
