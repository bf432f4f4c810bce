// Stand-in for the enumerations of Visio's type library (Microsoft.Office.Interop.Visio). Only the names
// the project calls. Where the project relies on a number (SRC triples written as literals), the number is
// the one the callers use; the other numbers are this stand-in's own and only have to agree with the
// cell-name tables in ShapeSheet.cs.
namespace Microsoft.Office.Interop.Visio
{
    /// <summary>
    /// Declares the Visio enumerations as plain C# enums. Many VisCellIndices members share a value
    /// because each list counts from 0 within its own row, so only section, row and cell together
    /// name a cell.
    /// </summary>
    public enum VisSectionIndices
    {
        visSectionObject = 1, visSectionCharacter = 3, visSectionScratch = 6, visSectionConnectionPts = 7,
        visSectionTextField = 8, visSectionControls = 9, visSectionFirstComponent = 10, visSectionAction = 240,
        visSectionUser = 242, visSectionProp = 243, visSectionHyperlink = 244, visSectionSmartTag = 247,
    }

    public enum VisRowIndices
    {
        visRowFirst = 0, visRowLast = -2, visRowUser = 0, visRowProp = 0, visRowConnectionPts = 0, visRowField = 0,
        visRowXFormOut = 1, visRowLine = 2, visRowFill = 3, visRowXForm1D = 4, visRowEvent = 5, visRowText = 11,
        visRowTextXForm = 12, visRowLock = 15, visRowMisc = 17, visRowGroup = 22,
    }

    public enum VisCellIndices
    {
        visCellFirst = 0,
        // Object section, transform row (also the text transform row)
        visXFormPinX = 0, visXFormPinY, visXFormWidth, visXFormHeight, visXFormLocPinX, visXFormLocPinY,
        visXFormAngle, visXFormFlipX, visXFormFlipY, visXFormResizeMode,
        // 1-D end points
        vis1DBeginX = 0, vis1DBeginY, vis1DEndX, vis1DEndY,
        // Line
        visLineWeight = 0, visLineColor, visLinePattern, visLineRounding, visLineEndArrowSize, visLineBeginArrow,
        visLineEndArrow, visLineEndCap, visLineBeginArrowSize, visLineColorTrans, visCompoundType,
        // Fill
        visFillForegnd = 0, visFillBkgnd, visFillPattern, visFillShdwForegnd, visFillShdwBkgnd, visFillShdwPattern,
        visFillForegndTrans, visFillBkgndTrans, visFillShdwForegndTrans, visFillShdwBkgndTrans, visFillShdwType,
        visFillShdwOffsetX, visFillShdwOffsetY, visFillShdwObliqueAngle, visFillShdwScaleFactor, visFillShdwShow = 16,
        // Events
        visEvtCellTheText = 0, visEvtCellDblClick, visEvtCellXFMod, visEvtCellDrop,
        // Text block
        visTxtBlkLeftMargin = 0, visTxtBlkRightMargin, visTxtBlkTopMargin, visTxtBlkBottomMargin,
        visTxtBlkVerticalAlign, visTxtBlkBkgnd, visTxtBlkDefaultTabStop, visTxtBlkDirection, visTxtBlkBkgndTrans,
        // Protection
        visLockWidth = 0, visLockHeight, visLockMoveX, visLockMoveY, visLockAspect, visLockDelete, visLockBegin,
        visLockEnd, visLockRotate, visLockCrop, visLockVtxEdit, visLockTextEdit, visLockFormat, visLockGroup,
        visLockCalcWH, visLockSelect, visLockCustProp,
        // Miscellaneous
        visNoObjHandles = 0, visNoCtlHandles, visNoAlignBox, visNonPrinting, visHideText, visUpdateAlignBox,
        visDynFeedback, visNoLiveDynamics, visIsDropSource, visObjType, visLangID, visCalendar, visDropOnPageScale,
        visLocalizeMerge, visComment = 16,
        // Group properties
        visGroupSelectMode = 0, visGroupDisplayMode, visGroupIsDropTarget, visGroupIsSnapTarget,
        visGroupIsTextEditTarget, visGroupDontMoveChildren,
        // Character section
        visCharacterFont = 0, visCharacterColor, visCharacterStyle, visCharacterCase, visCharacterPos,
        visCharacterFontScale, visCharacterLetterspace, visCharacterSize, visCharacterDblUnderline,
        visCharacterOverline, visCharacterStrikethru, visCharacterColorTrans, visCharacterDoubleStrikethrough,
        visCharacterAsianFont, visCharacterComplexScriptFont, visCharacterLocalizeFont, visCharacterComplexScriptSize,
        visCharacterLangID,
        // User-defined cells and shape data
        visUserValue = 0, visUserPrompt,
        visCustPropsValue = 0, visCustPropsPrompt, visCustPropsLabel, visCustPropsFormat, visCustPropsSortKey,
        visCustPropsType, visCustPropsInvis, visCustPropsAsk, visCustPropsLangID = 14, visCustPropsCalendar,
        visCustPropsInvisible = visCustPropsInvis,
        // Actions
        visActionAction = 0, visActionMenu, visActionHelp, visActionChecked, visActionDisabled, visActionReadOnly,
        visActionInvisible, visActionBeginGroup, visActionTagName, visActionButtonFace, visActionSortKey,
        // Controls, connection points, scratch, geometry
        visCtlX = 0, visCtlY,
        visX = 0, visY, visA, visB, visC, visD, visE,
        visCnnctX = 0, visCnnctY, visCnnctDirX, visCnnctDirY, visCnnctType,
        visScratchX = 0, visScratchY, visScratchA, visScratchB, visScratchC, visScratchD,
        visCompNoFill = 0, visCompNoLine, visCompNoShow, visCompNoSnap,
        // Text fields
        visFieldCell = 0, visFieldFormat, visFieldCalendar, visFieldObjectKind,
    }

    public enum VisUnitCodes
    {
        visNumber = 32, visPercent = 33, visPoints = 50, visInches = 65, visCentimeters = 69,
        visMillimeters = 70, visDegrees = 81, visRadians = 83,
    }

    public enum VisEventCodes
    {
        visEvtDoc = 2, visEvtMarker = 256, visEvtApp = 4096, visEvtDel = 16384, visEvtAdd = -32768,
        visEvtCodeDocCreate = 1, visEvtCodeDocOpen = 2, visEvtCodeExitScope = 203, visEvtCodeWinPageTurn = 704,
    }

    public enum VisExistsFlags { visExistsAnywhere = 0, visExistsLocally = 1 }
    public enum VisGetSetArgs
    {
        visGetFloats = 0, visGetTruncatedInts = 1, visGetRoundedInts = 2, visGetStrings = 3, visGetFormulas = 4,
        visSetFormulas = 1, visSetBlastGuards = 2, visSetTestCircular = 4, visSetUniversalSyntax = 8,
    }
    public enum VisOpenSaveArgs
    {
        visOpenCopy = 1, visOpenRO = 2, visOpenDocked = 4, visOpenDontList = 8, visOpenHidden = 64,
        visOpenNoWorkspace = 256,
    }
    public enum VisRibbonXModes { visRXModeDrawing = 1 }
    public enum VisRowTags { visTagDefault = 0, visTagComponent = 137, visTagMoveTo = 138, visTagLineTo = 139 }
    public enum VisSelectArgs { visDeselect = 1, visSelect = 2, visDeselectAll = 256 }
    public enum VisSelectMode { visSelModeSkipSuper = 256, visSelModeSkipSub = 1024, visSelModeOnlySub = 2048 }
    public enum VisSelectionTypes { visSelTypeByLayer = 3 }
    public enum VisShapeTypes { visTypePage = 1, visTypeGroup = 2, visTypeShape = 3 }
    public enum VisUICmds
    {
        visCmdEditUndo = 1017, visCmdEditRedo = 1018, visCmdEditUndoMultiple = 1682, visCmdEditRedoMultiple = 1683,
    }
    public enum VisUniqueIDArgs { visGetGUID = 1, visGetOrMakeGUID = 2, visDeleteGUID = 0 }
    public enum VisWinTypes { visWinIDCustProp = 1658, visWinIDCustomProperty = 1658 }
    public enum VisUIObjSets { visUIObjSetDrawing = 2 }
}
