' Holds a form's saved name, window state and bounds, built either from raw text-and-number fields
' or from ready WinForms values.
Imports System.Windows.Forms


Namespace Talratra.Testplan.Common.Forms
Public Class FormInfo

    Public Sub New(ByVal Name As String,
                   ByVal WindowState As String,
                   ByVal Top As Integer,
                   ByVal Left As Integer,
                   ByVal Height As Integer,
                   ByVal Width As Integer)

        Me.Name = Name

        ' Parsing ignores surrounding spaces and case, so " maximized " maps to Maximized; any
        ' unrecognised or empty text falls back to Normal.
        Select Case Trim(WindowState).ToUpperInvariant()

            Case "MAXIMIZED"
                Me.WindowState = FormWindowState.Maximized

            Case "MINIMIZED"
                Me.WindowState = FormWindowState.Minimized

            Case Else
                Me.WindowState = FormWindowState.Normal

        End Select

        ' Rectangle takes x, y, width, height, so Left and Top become the location even though the
        ' parameters arrive with Top first.
        Position = New Rectangle(Left, Top, Width, Height)
    End Sub

    Public Sub New(ByVal Name As String,
                   ByVal WindowState As FormWindowState,
                   ByVal Position As Rectangle)

        Me.Name = Name
        Me.WindowState = WindowState
        Me.Position = Position
    End Sub

    Public Property Name As String
    Public Property WindowState As FormWindowState
    Public Property Position As Rectangle

End Class
End Namespace
