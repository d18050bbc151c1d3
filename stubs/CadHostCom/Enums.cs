// Stand-in for the CAD host's COM-style API (namespace BricscadDb): the enumerations the parts name, with the
// values the host's type library gives them.
namespace BricscadDb
{
    public enum AcSelect { acSelectionSetWindow = 0, acSelectionSetCrossing = 1, acSelectionSetFence = 2, acSelectionSetPrevious = 3, acSelectionSetLast = 4, acSelectionSetAll = 5, acSelectionSetWindowPolygon = 6, acSelectionSetCrossingPolygon = 7 }
    public enum AcAlignment
    {
        acAlignmentLeft = 0, acAlignmentCenter = 1, acAlignmentRight = 2, acAlignmentAligned = 3, acAlignmentMiddle = 4, acAlignmentFit = 5,
        acAlignmentTopLeft = 6, acAlignmentTopCenter = 7, acAlignmentTopRight = 8, acAlignmentMiddleLeft = 9, acAlignmentMiddleCenter = 10,
        acAlignmentMiddleRight = 11, acAlignmentBottomLeft = 12, acAlignmentBottomCenter = 13, acAlignmentBottomRight = 14
    }
    public enum AcAttachmentPoint
    {
        acAttachmentPointTopLeft = 1, acAttachmentPointTopCenter = 2, acAttachmentPointTopRight = 3, acAttachmentPointMiddleLeft = 4,
        acAttachmentPointMiddleCenter = 5, acAttachmentPointMiddleRight = 6, acAttachmentPointBottomLeft = 7, acAttachmentPointBottomCenter = 8, acAttachmentPointBottomRight = 9
    }
    public enum AcAttributeMode { acAttributeModeNormal = 0, acAttributeModeInvisible = 1, acAttributeModeConstant = 2, acAttributeModeVerify = 4, acAttributeModePreset = 8 }
    public enum AcLeaderType { acLineNoArrow = 0, acSplineNoArrow = 1, acLineWithArrow = 2, acSplineWithArrow = 3 }
    public enum AcColorMethod { acColorMethodByLayer = 192, acColorMethodByBlock = 193, acColorMethodByRGB = 194, acColorMethodByACI = 195 }
    public enum AcBlockScaling { acAny = 0, acUniform = 1 }
    public enum AcCoordinateSystem { acWorld = 0, acUCS = 1, acDisplayDCS = 2, acPaperSpaceDCS = 3, acOCS = 4 }
    public enum AcExtendOption { acExtendNone = 0, acExtendThisEntity = 1, acExtendOtherEntity = 2, acExtendBoth = 3 }
    public enum AcDimVerticalJustification { acVertCentered = 0, acAbove = 1, acOutside = 2, acJIS = 3, acUnder = 4 }
    public enum AcActiveSpace { acPaperSpace = 0, acModelSpace = 1 }
    public enum AcAngleUnits { acDegrees = 0, acDegreeMinuteSeconds = 1, acGrads = 2, acRadians = 3 }
    public enum AcCellAlignment { acTopLeft = 1, acTopCenter = 2, acTopRight = 3, acMiddleLeft = 4, acMiddleCenter = 5, acMiddleRight = 6, acBottomLeft = 7, acBottomCenter = 8, acBottomRight = 9 }
    public enum AcCellType { acUnknownCell = 0, acTextCell = 1, acBlockCell = 2 }
    public enum AcRowType { acUnknownRow = 0, acDataRow = 1, acTitleRow = 2, acHeaderRow = 4 }
    public enum ACAD_COLOR { acByBlock = 0, acRed = 1, acYellow = 2, acGreen = 3, acCyan = 4, acBlue = 5, acMagenta = 6, acWhite = 7, acByLayer = 256 }
    public enum ACAD_LWEIGHT
    {
        acLnWtByLwDefault = -3, acLnWtByBlock = -2, acLnWtByLayer = -1, acLnWt000 = 0, acLnWt005 = 5, acLnWt009 = 9, acLnWt013 = 13, acLnWt015 = 15,
        acLnWt018 = 18, acLnWt020 = 20, acLnWt025 = 25, acLnWt030 = 30, acLnWt035 = 35, acLnWt040 = 40, acLnWt050 = 50, acLnWt053 = 53, acLnWt060 = 60,
        acLnWt070 = 70, acLnWt080 = 80, acLnWt090 = 90, acLnWt100 = 100, acLnWt106 = 106, acLnWt120 = 120, acLnWt140 = 140, acLnWt158 = 158,
        acLnWt200 = 200, acLnWt211 = 211
    }
    public enum AcWindowState { acNorm = 1, acMin = 2, acMax = 3 }
    public enum AcZoomScaleType { acZoomScaledAbsolute = 0, acZoomScaledRelative = 1, acZoomScaledRelativePSpace = 2 }
}
