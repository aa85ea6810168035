/*
 * Symbol types with fixed explicit values, grouped into geometric tolerance, border and surface
 * regions plus a standalone Space. Declaration order does not follow the numbers; for example
 * Position is 191 while Straightness is 182.
 */
namespace Talratra.Testplan.Common.Symbols
{
    public enum EnumSymbolType
    {
        #region Geometric Tolerance
        Position = 191,
        Straightness = 182,
        Flatness = 184,
        Roundness = 180,
        Cylendricity = 179,
        ProfileOfALine = 185,
        ProfileOfASurface = 186,
        Angularity = 178,
        Perpendiularity = 188,
        Parallelism = 183,
        Concentricity = 181,
        Runout = 189,
        Symmetry = 187,
        TotalRunOut = 190,
        #endregion

        #region Border
        BorderStart = 123,
        BorderEnd = 125,
        BorderTopBottom = 126,
        VerticalConnector = 124,
        #endregion

        #region Surface
        SurfaceParticulate = 268,
        SurfaceCircular = 269,
        SurfaceMultiDirectional = 270,
        SurfaceRadial = 271,
        SurfaceCrossHatch = 272,
        SurfacePerpendicular = 273,
        SurfaceParallel = 274,
        /// <summary>
        /// The numbering skips 275 and 276 between SurfaceParallel and this member.
        /// </summary>
        SurfaceMaterialRemovalRequired = 277,
        SurfaceMaterialRemovalNotAllowed = 278,
        SurfaceDefault = 279,
        SurfaceRight = 280,
        /// <summary>
        /// 281 is skipped before SurfaceTop.
        /// </summary>
        SurfaceTop = 282,
        #endregion

        Space = 32
    }
}
