''' <summary>
''' Inherits AxHost only to reach its protected shared picture converter, turning an Icon, through a
''' bitmap, into an OLE IPictureDisp.
''' </summary>
Public Class ImageConverter
    Inherits System.Windows.Forms.AxHost

    Private Sub New()
        MyBase.New(String.Empty)
    End Sub

    Public Shared Function GetIPictureDispFromImage(Image As System.Drawing.Icon) As stdole.IPictureDisp
        Return CType(System.Windows.Forms.AxHost.GetIPictureDispFromPicture(Image.ToBitmap), stdole.IPictureDisp)
    End Function

End Class
