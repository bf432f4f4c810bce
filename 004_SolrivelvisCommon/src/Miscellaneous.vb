' Wraps the Miscellaneous row of one Visio shape's ShapeSheet, so callers can read and change its
' cells without handling section and row indices. The constructor finds the row once and keeps it.
' Every accessor then picks a cell from that row by its VisCellIndices value and passes it to a
' shared helper. Most cells get four members: a typed result getter, a formula getter, a typed
' setter and a String setter that writes a formula. The Comment cell is handled as text instead,
' and DropOnPageScale is the only cell given a unit code.
Option Explicit On

Imports Microsoft.Office.Interop.Visio

Public Class Miscellaneous

#Region "Variables"

    ''' <summary>
    ''' Row reference set once in the constructor and shared by every accessor; it stays tied to the
    ''' shape that was passed in, so one instance only ever reaches that shape's cells.
    ''' </summary>
    Dim MyVisioRow As Row

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Resolves the object section and its miscellaneous row through Visio's Section and Row calls.
    ''' The shape itself is not stored, and the parameter is never reassigned, so ByRef leaves the
    ''' caller's variable untouched.
    ''' </summary>
    Public Sub New(ByRef visShape As Shape)
        MyVisioRow = visShape.Section(VisSectionIndices.visSectionObject).Row(VisRowIndices.visRowMisc)
    End Sub

#End Region

#Region "NoObjHandles"

    ''' <summary>
    ''' The Cell object is looked up from the stored row on each call and nothing is cached here.
    ''' The Boolean is whatever GetCellResult returns, converted to the declared type on return.
    ''' </summary>
    Public Function GetNoObjHandlesResult() As Boolean
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visNoObjHandles))
    End Function

    ''' <summary>
    ''' The formula getters return a String no matter what type the matching result getter uses, so
    ''' they also work for cells read as Short, Byte or Double.
    ''' </summary>
    Public Function GetNoObjHandlesFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visNoObjHandles))
    End Function

    ''' <summary>
    ''' The Boolean and String overloads share a name, so the argument's type picks the path.
    ''' SetNoObjHandles(True) goes through SetCellResult, while SetNoObjHandles("TRUE") goes through
    ''' SetCellFormula even though the text looks like a value.
    ''' </summary>
    Public Sub SetNoObjHandles(ByVal value As Boolean)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visNoObjHandles), value)
    End Sub

    Public Sub SetNoObjHandles(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visNoObjHandles), value)
    End Sub

#End Region

#Region "NoCtlHandles"

    Public Function GetNoCtlHandlesResult() As Boolean
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visNoCtlHandles))
    End Function

    Public Function GetNoCtlHandlesFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visNoCtlHandles))
    End Function

    Public Sub SetNoCtlHandles(ByVal value As Boolean)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visNoCtlHandles), value)
    End Sub

    Public Sub SetNoCtlHandles(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visNoCtlHandles), value)
    End Sub

#End Region

#Region "NoAlignBox"

    Public Function GetNoAlignBoxResult() As Boolean
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visNoAlignBox))
    End Function

    Public Function GetNoAlignBoxFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visNoAlignBox))
    End Function

    Public Sub SetNoAlignBox(ByVal value As Boolean)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visNoAlignBox), value)
    End Sub

    Public Sub SetNoAlignBox(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visNoAlignBox), value)
    End Sub

#End Region

#Region "NonPrinting"

    Public Function GetNonPrintingResult() As Boolean
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visNonPrinting))
    End Function

    Public Function GetNonPrintingFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visNonPrinting))
    End Function

    Public Sub SetNonPrinting(ByVal value As Boolean)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visNonPrinting), value)
    End Sub

    Public Sub SetNonPrinting(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visNonPrinting), value)
    End Sub

#End Region

#Region "LangID"

    ''' <summary>
    ''' Returns Short, so the helper's result is converted on return. A number outside -32768 to
    ''' 32767 cannot be represented, and the conversion fails instead of truncating.
    ''' </summary>
    Public Function GetLangIDResult() As Short
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visLangID))
    End Function

    Public Function GetLangIDFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visLangID))
    End Function

    Public Sub SetLangID(ByVal value As Short)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visLangID), value)
    End Sub

    Public Sub SetLangID(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visLangID), value)
    End Sub

#End Region

#Region "HideText"

    Public Function GetHideTextResult() As Boolean
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visHideText))
    End Function

    Public Function GetHideTextFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visHideText))
    End Function

    Public Sub SetHideText(ByVal value As Boolean)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visHideText), value)
    End Sub

    Public Sub SetHideText(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visHideText), value)
    End Sub

#End Region

#Region "UpdateAlignBox"

    Public Function GetUpdateAlignBoxResult() As Boolean
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visUpdateAlignBox))
    End Function

    Public Function GetUpdateAlignBoxFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visUpdateAlignBox))
    End Function

    Public Sub SetUpdateAlignBox(ByVal value As Boolean)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visUpdateAlignBox), value)
    End Sub

    Public Sub SetUpdateAlignBox(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visUpdateAlignBox), value)
    End Sub

#End Region

#Region "DynFeedback"

    ''' <summary>
    ''' Byte holds only 0 to 255, so a result outside that range fails on conversion. A fractional
    ''' result is rounded to a whole number on return; for example, 2.6 becomes 3.
    ''' </summary>
    Public Function GetDynFeedbackResult() As Byte
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visDynFeedback))
    End Function

    Public Function GetDynFeedbackFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visDynFeedback))
    End Function

    ''' <summary>
    ''' The Byte parameter limits what can reach SetCellResult through this overload; a value such
    ''' as 300 cannot be held by the parameter at all.
    ''' </summary>
    Public Sub SetDynFeedback(ByVal value As Byte)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visDynFeedback), value)
    End Sub

    Public Sub SetDynFeedback(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visDynFeedback), value)
    End Sub

#End Region

#Region "NoLiveDynamics"

    Public Function GetNoLiveDynamicsResult() As Boolean
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visNoLiveDynamics))
    End Function

    Public Function GetNoLiveDynamicsFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visNoLiveDynamics))
    End Function

    Public Sub SetNoLiveDynamics(ByVal value As Boolean)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visNoLiveDynamics), value)
    End Sub

    Public Sub SetNoLiveDynamics(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visNoLiveDynamics), value)
    End Sub

#End Region

#Region "Calendar"

    ''' <summary>
    ''' The calendar result goes through the same Byte conversion as DynFeedback, with the same 0 to
    ''' 255 range.
    ''' </summary>
    Public Function GetCalendarResult() As Byte
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visCalendar))
    End Function

    Public Function GetCalendarFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visCalendar))
    End Function

    Public Sub SetCalendar(ByVal value As Byte)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visCalendar), value)
    End Sub

    Public Sub SetCalendar(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visCalendar), value)
    End Sub

#End Region

#Region "ObjType"

    ''' <summary>
    ''' Short result converted as in LangID; use the formula getter below when the cell's expression
    ''' matters more than its current number.
    ''' </summary>
    Public Function GetObjTypeResult() As Short
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visObjType))
    End Function

    Public Function GetObjTypeFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visObjType))
    End Function

    Public Sub SetObjType(ByVal value As Short)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visObjType), value)
    End Sub

    Public Sub SetObjType(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visObjType), value)
    End Sub

#End Region

#Region "IsDropSource"

    Public Function GetIsDropSourceResult() As Boolean
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visIsDropSource))
    End Function

    Public Function GetIsDropSourceFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visIsDropSource))
    End Function

    Public Sub SetIsDropSource(ByVal value As Boolean)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visIsDropSource), value)
    End Sub

    Public Sub SetIsDropSource(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visIsDropSource), value)
    End Sub

#End Region

#Region "Comment"

    ''' <summary>
    ''' Comment is read through GetCellText, not GetCellResult. It has no separate formula getter
    ''' and no typed result.
    ''' </summary>
    Public Function GetComment() As String
        Return GetCellText(MyVisioRow.Cell(VisCellIndices.visComment))
    End Function

    ''' <summary>
    ''' Only one setter exists for Comment. Unlike the other String overloads, it goes through
    ''' SetCellText instead of SetCellFormula.
    ''' </summary>
    Public Sub SetComment(ByVal value As String)
        SetCellText(MyVisioRow.Cell(VisCellIndices.visComment), value)
    End Sub

#End Region

#Region "DropOnPageScale"

    ''' <summary>
    ''' Passes VisUnitCodes.visPercent, so the value is requested in Visio's percent unit rather
    ''' than the helper's default. The result is a Double, so fractional percentages are kept.
    ''' </summary>
    Public Function GetDropOnPageScaleResult() As Double
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visDropOnPageScale), VisUnitCodes.visPercent)
    End Function

    Public Function GetDropOnPageScaleFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visDropOnPageScale))
    End Function

    ''' <summary>
    ''' Uses the same unit code as the getter, so a number read with GetDropOnPageScaleResult can be
    ''' written back unchanged. Pairing it with a getter in another unit would rescale the value.
    ''' </summary>
    Public Sub SetDropOnPageScale(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visDropOnPageScale), value, VisUnitCodes.visPercent)
    End Sub

    Public Sub SetDropOnPageScale(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visDropOnPageScale), value)
    End Sub

#End Region

#Region "LocalizeMarge"

    Public Function GetLocalizeMargeResult() As Boolean
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visLocalizeMerge))
    End Function

    Public Function GetLocalizeMargeFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visLocalizeMerge))
    End Function

    Public Sub SetLocalizeMarge(ByVal value As Boolean)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visLocalizeMerge), value)
    End Sub

    ''' <summary>
    ''' Like every String setter except SetComment, this passes the text to SetCellFormula rather
    ''' than converting it to a Boolean here.
    ''' </summary>
    Public Sub SetLocalizeMarge(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visLocalizeMerge), value)
    End Sub

#End Region

End Class
