// Stand-in for the Autodesk Inventor API: the enumerations the add-in reads and passes.
// Values are the stand-in's own, except where the add-in compares with a number
// (kSketchedSymbolObject, the two cursor numbers).
namespace Inventor
{
    public enum ButtonDisplayEnum { kDisplayTextInLearningMode = 1, kAlwaysDisplayText, kNoTextWithIcon }
    [System.Flags]
    public enum CommandTypesEnum { kShapeEditCmdType = 1, kQueryOnlyCmdType = 2, kFilePropertyEditCmdType = 4, kUpdateWithReferencesCmdType = 8, kReferencesChangeCmdType = 16, kNonShapeEditCmdType = 32 }
    public enum CursorTypeEnum { kCursorBuiltInArrow = 47621, kCursorBuiltInCrosshair = 47623 }
    public enum Curve2dTypeEnum { kLineSegmentCurve2d = 1, kCircleCurve2d, kCircularArcCurve2d }
    public enum CurveTypeEnum { kLineSegmentCurve = 1, kCircleCurve, kCircularArcCurve }
    public enum DimensionToleranceTypeEnum { kReferenceTolerance = ToleranceTypeEnum.kReferenceToleranceType }
    public enum DimensionTypeEnum { kHorizontalDimension = 1, kVerticalDimension, kAlignedDimension, kDiameterDimensionType, kRadiusDimensionType, kAngularDimensionType }
    public enum DocumentTypeEnum { kUnknownDocumentObject = 0, kPartDocumentObject = 12290, kAssemblyDocumentObject = 12291, kDrawingDocumentObject = 12292 }
    public enum EnvironmentStateEnum { kActivateEnvironmentState = 1, kTerminateEnvironmentState, kSuspendEnvironmentState, kResumeEnvironmentState }
    public enum EventTimingEnum { kBefore = 1, kAfter, kAbort }
    public enum GeometricCharacteristicEnum
    {
        kStraightness = 1, kFlatness, kCircularity, kCylindricity, kProfileOfLine, kProfileOfSurface, kParallelism,
        kPerpendicularity, kAngularity, kPosition, kConcentricity, kSymmetry, kCircularRunout, kCircularRunoutFilled,
        kTotalRunout, kTotalRunoutFilled, kParallelProfile, kAxisIntersection
    }
    public enum HandlingCodeEnum { kEventNotHandled = 1, kEventHandled, kEventCanceled }
    public enum HorizontalTextAlignmentEnum { kAlignTextLeft = 1, kAlignTextCenter, kAlignTextRight }
    public enum VerticalTextAlignmentEnum { kAlignTextUpper = 1, kAlignTextMiddle, kAlignTextLower }
    public enum IOMechanismEnum { kFileBrowseIOMechanism = 1 }
    public enum InterfaceStyleEnum { kClassicInterface = 1, kRibbonInterface }
    public enum LayDirectionTypeEnum
    {
        kNoLayDirection = 0, kParallelLayDirection, kPerpendicularLayDirection, kAngularLayDirection, kMultiDirectionalLayDirection,
        kCircularLayDirection, kRadialLayDirection, kParticulateLayDirection
    }
    public enum MouseButtonEnum { kNoMouseButton = 0, kLeftMouseButton = 1, kRightMouseButton = 2, kMiddleMouseButton = 4 }
    public enum ObjectTypeEnum
    {
        kGenericObject = 151016448,
        kDrawingDocumentObject = 12292,
        kSheetObject = 117441536, kDrawingViewObject, kSectionDrawingViewObject, kProjectedDrawingViewObject,
        kDrawingCurveObject, kDrawingCurveSegmentObject,
        kLinearGeneralDimensionObject, kAngularGeneralDimensionObject, kDiameterGeneralDimensionObject,
        kRadiusGeneralDimensionObject, kRadialGeneralDimensionObject, kOrdinateDimensionObject,
        kHoleThreadNoteObject, kChamferNoteObject, kGeneralNoteObject, kLeaderNoteObject,
        kFeatureControlFrameObject, kFeatureControlFrameRowObject, kSurfaceTextureSymbolObject,
        kDrawingSketchObject, kCustomTableObject, kLayerObject,
        kSketchedSymbolObject = 117448704, kSketchedSymbolDefinitionObject
    }
    public enum PrintRangeEnum { kPrintAllSheets = 1, kPrintCurrentSheet }
    public enum SelectionDeviceEnum { kGraphicsWindowSelection = 1, kBrowserSelection }
    public enum ShiftStateEnum { kShiftNone = 0, kShiftDown = 1, kCtrlDown = 2, kAltDown = 4 }
    public enum SurfaceTextureTypeEnum { kBasicSurfaceType = 1, kMaterialRemovalRequiredSurfaceType, kMaterialRemovalProhibitedSurfaceType }
    public enum ToleranceTypeEnum
    {
        kDefaultTolerance = 1, kSymmetricTolerance, kDeviationTolerance, kLimitsStackedTolerance, kLimitsLinearTolerance,
        kMaxTolerance, kMinTolerance, kLimitsFitsStackedTolerance, kLimitsFitsLinearTolerance, kLimitsFitsShowTolerance,
        kLimitsFitsShowSizeTolerance, kBasicTolerance, kReferenceToleranceType,
        kBasicToleranceType = kBasicTolerance
    }
    public enum UnitsTypeEnum { kDatabaseLengthUnits = 1, kMillimeterLengthUnits, kCentimeterLengthUnits, kInchLengthUnits, kRadianAngleUnits, kDegreeAngleUnits }
    public enum ValueTypeEnum { kIntegerType = 1, kDoubleType, kStringType, kBooleanType }
}
