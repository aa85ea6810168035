Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.Symbols
''' <summary>
''' Numbered implicitly from 0, so inserting a member shifts all later values.
''' </summary>
Public Enum EnumSymbolType
    ''' <summary>
    ''' Position, as the first member, is 0 and the default value, and TotalRunOut ends this group
    ''' at 13.
    ''' </summary>
    Position
    Straightness
    Flatness
    Roundness
    Cylendricity
    ProfileOfALine
    ProfileOfASurface
    Angularity
    Perpendiularity
    Parallelism
    Concentricity
    Runout
    Symmetry
    TotalRunOut

    ''' <summary>
    ''' The blank line only groups members visually, so BorderStart continues from TotalRunOut as
    ''' 14, and VerticalConnector is 17.
    ''' </summary>
    BorderStart
    BorderEnd
    BorderTopBottom
    VerticalConnector

    ''' <summary>
    ''' SurfaceParticulate is 18, so Space, the last member, comes out at 30.
    ''' </summary>
    SurfaceParticulate
    SurfaceCircular
    SurfaceMultiDirectional
    SurfaceRadial
    SurfaceCrossHatch
    SurfacePerpendicular
    SurfaceParallel
    SurfaceMaterialRemovalRequired
    SurfaceMaterialRemovalNotAllowed
    SurfaceDefault
    SurfaceRight
    SurfaceTop
    Space
End Enum
End Namespace
