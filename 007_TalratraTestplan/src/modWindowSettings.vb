' Restores a form's saved bounds and window state only when the saved rectangle still overlaps
' some screen's working area; otherwise Windows picks the location and only the saved size is
' kept.
Imports System.Windows.Forms

Public Module modWindowSettings

    ''' <summary>
    ''' Restores the window position and size.
    ''' </summary>
    ''' <param name="Form">The form.</param>
    ''' <param name="WindowPosition">The window position.</param>
    ''' <param name="WindowState">State of the window.</param>
    Public Sub RestoreWindowsPosition(Form As Form, WindowPosition As Drawing.Rectangle, WindowState As System.Windows.Forms.FormWindowState)
        ' Forcing Normal first means the bounds set below apply to the restored window, and the
        ' saved state is applied only afterwards.
        Form.WindowState = System.Windows.Forms.FormWindowState.Normal

        Form.StartPosition = FormStartPosition.WindowsDefaultBounds
        If WindowPosition <> Drawing.Rectangle.Empty AndAlso IsVisibleOnAnyScreen(WindowPosition) Then
            Form.StartPosition = FormStartPosition.Manual
            Form.DesktopBounds = WindowPosition
            Form.WindowState = WindowState
        Else
            Form.StartPosition = FormStartPosition.WindowsDefaultLocation
            ' An empty rectangle means nothing was saved, so the default size stays.
            If WindowPosition <> Drawing.Rectangle.Empty Then
                Form.Size = WindowPosition.Size
            End If
        End If
    End Sub

    Public Function IsVisibleOnAnyScreen(Rectangle As System.Drawing.Rectangle) As Boolean
        For Each mScreen As Screen In Screen.AllScreens
            ' Any overlap, however small, counts as visible.
            If mScreen.WorkingArea.IntersectsWith(Rectangle) Then
                Return True
            End If
        Next
        Return False
    End Function

End Module
