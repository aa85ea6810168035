' Extension methods that turn drawing points into Inventor 2D points and into PointD values scaled
' by ten, and that give each feature control frame row a name suffix. The shared Geometry object
' must be set before any conversion to Point2d is called.
Imports Inventor
Imports Talratra.Testplan.Common

Public Module CommonExtensions
    Public Property Geometry As TransientGeometry

    <Runtime.CompilerServices.Extension>
    Public Function ToPoint2D(point As DrawingPoint) As Inventor.Point2d
        Return Geometry.CreatePoint2d(point.X, point.Y)
    End Function

    <Runtime.CompilerServices.Extension>
    Public Function ToPointD(point As DrawingPoint) As PointD
        ' A PointD holds ten times the drawing units, and the PointD overload of ToPoint2D divides
        ' by ten again, so (1.5, 2) becomes (15, 20) and then back to (1.5, 2).
        Return New PointD(point.X * 10, point.Y * 10)
    End Function

    <Runtime.CompilerServices.Extension>
    Public Function ToPoint2D(point As PointD) As Inventor.Point2d
        Return Geometry.CreatePoint2d(point.X / 10, point.Y / 10)
    End Function
    <Runtime.CompilerServices.Extension>
    Public Function NumberSuffix(row As FeatureControlFrameRow) As String
        Dim result As String = ""
        Dim rowList As List(Of FeatureControlFrameRow)
        Dim rowNo As Integer

        rowList = row.Parent.FeatureControlFrameRows.Cast(Of FeatureControlFrameRow).ToList
        rowNo = rowList.IndexOf(row)

        ' The row's index in its parent frame decides the suffix: the first row (index 0) gets
        ' none, and the third row gets "_2".
        If rowNo > 0 Then
            result = "_" & CType(rowNo, String)
        End If
        Return result
    End Function



End Module
