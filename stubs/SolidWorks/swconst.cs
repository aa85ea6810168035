// Stand-in for the SolidWorks constants (SolidWorks.Interop.swconst): the enumerations and members
// that the add-in uses, plus the few members the stand-in needs for the other cases of its own data.
// Numbers are the stand-in's own; only those the add-in compares as plain numbers are fixed by it
// (a chamfer dimension is type 10, a horizontal break line is orientation 1, a toolbar item is 2).
using System;

namespace SolidWorks.Interop.swconst
{
    public enum swDocumentTypes_e { swDocNONE, swDocPART, swDocASSEMBLY, swDocDRAWING }

    public enum swCommandItemType_e { swMenuItem = 1, swToolbarItem = 2 }
    public enum swCommandItemTextDisplay_e { swCommandItemText = 1, swCommandItemTextBelow = 2 }
    public enum swCommandTabButtonTextDisplay_e { swCommandTabButton_TextHorizontal = 1, swCommandTabButton_TextBelow = 2 }
    public enum swCommandTabButtonFlyoutStyle_e { swCommandTabButton_ActionFlyout = 16 }
    public enum swCommandFlyoutStyle_e { swCommandFlyoutStyle_Simple, swCommandFlyoutStyle_Favorite }

    [Flags]
    public enum swPartnerEntitlementStatus_e { swPESuccess = 0, swPEInvalidPartnerKey = 1, swPENoEntitlement = 2 }

    public enum swSelectType_e
    {
        /// <summary>
        /// Members count up from 0 in the order listed, so swSelDIMENSIONS is 1 here, while in
        /// SolidWorks 1 is swSelEDGES.
        /// </summary>
        swSelNOTHING, swSelDIMENSIONS, swSelSFSYMBOLS, swSelGTOLS, swSelNOTES, swSelSUBSKETCHINST, swSelSUBSKETCHDEF,
        swSelSKETCHSEGS, swSelSKETCHPOINTS, swSelDRAWINGVIEWS, swSelSHEETS, swSelANNOTATIONTABLES
    }

    public enum swDeleteSelectionOptions_e { swDelete_Absorbed = 1, swDelete_Children = 2 }
    public enum swRebuildOptions_e { swRebuildAll = 1 }
    public enum swBlockInstanceVisibility_e { swBlockInstanceHidden, swBlockInstanceVisible }
    public enum swBreakLineOrientation_e { swBreakLineVertical = 0, swBreakLineHorizontal = 1 }
    public enum swTextJustification_e { swTextJustification_Left = 1, swTextJustification_Center = 2, swTextJustification_Right = 3 }
    public enum SwTableTextAlignment_e { swTableAnnotation_TextLeft = 1, swTableAnnotation_TextCenter = 2, swTableAnnotation_TextRight = 3 }
    public enum swTableHeaderPosition_e { swTableHeader_None, swTableHeader_Top }

    public enum swDimensionType_e
    {
        swDimensionTypeUnknown, swOrdinateDimension, swLinearDimension, swAngularDimension, swArcLengthDimension,
        swRadialDimension, swDiameterDimension, swHorOrdinateDimension, swVertOrdinateDimension, swZAxisDimension,
        swChamferDimension = 10
    }
    public enum swDimensionParamType_e { swDimensionParamTypeUnknown, swDimensionParamTypeDoubleLinear, swDimensionParamTypeDoubleAngular }
    public enum swDimensionTextParts_e
    {
        swDimensionTextAll, swDimensionTextPrefix, swDimensionTextSuffix, swDimensionTextCalloutAbove, swDimensionTextCalloutBelow
    }
    public enum swDimensionToleranceWarning_e { swDimensionTolerance_ValidForType, swDimensionTolerance_NotValidForType }
    public enum swTolType_e
    {
        swTolNONE, swTolBASIC, swTolBILAT, swTolLIMIT, swTolSYMMETRIC, swTolMIN, swTolMAX, swTolMETRIC,
        swTolFIT, swTolFITWITHTOL, swTolFITTOLONLY, swTolBLOCK, swTolGeneral
    }

    public enum swLengthUnit_e
    {
        swMM, swCM, swMETER, swINCHES, swFEET, swFEETINCHES, swANGSTROM, swNANOMETER, swMICRON, swMIL, swUIN
    }
    public enum swAngleUnit_e { swDEGREES, swDEG_MIN, swDEG_MIN_SEC, swRADIANS }

    public enum swUserPreferenceIntegerValue_e
    {
        swDetailingLinearDimPrecision, swDetailingLinearTolPrecision, swDetailingAngularDimPrecision, swDetailingAngularTolPrecision
    }
    public enum swUserPreferenceOption_e { swDetailingNoOptionSpecified, swDetailingLinearDimension, swDetailingAngleDimension }

    public enum swSFLaySym_e
    {
        swSFNone, swSFCircular, swSFCross, swSFMultiDir, swSFParallel, swSFPerp, swSFRadial, swSFParticulate
    }
    public enum swSFSymType_e
    {
        swSFBasic, swSFMachining_Req, swSFDont_Machine, swSFJIS_Surface_Texture_1, swSFJIS_Surface_Texture_2,
        swSFJIS_Surface_Texture_3, swSFJIS_Surface_Texture_4, swSFJIS_Basic, swSFJIS_Machining_Req, swSFJIS_No_Machining
    }

    public enum swExportDataFileType_e { swExportData_FileType_PDF = 1 }
    public enum swExportDataSheetsToExport_e { swExportData_ExportAllSheets, swExportData_ExportSpecifiedSheets }
    public enum swSaveAsVersion_e { swSaveAsCurrentVersion }
    public enum swSaveAsOptions_e { swSaveAsOptions_Silent = 1 }
    public enum swFileSaveError_e { swGenericSaveError = 1 }
}
