' Wraps the first row of a Visio shape's Character section and exposes each of its cells through a
' get/set pair. Every cell gets a Result getter, a Formula getter, a typed setter and a string
' setter, and all of them go through four shared helpers: GetCellResult, GetCellFormula,
' SetCellResult and SetCellFormula. The row is looked up once in the constructor, and every later
' call reads or writes that same row object. Cells that carry measurements or percentages also
' pass a VisUnitCodes value to the helpers.
Imports Microsoft.Office.Interop.Visio
Imports Microsoft.Office.Interop.Visio.VisSectionIndices
Imports Microsoft.Office.Interop.Visio.VisCellIndices
Imports Microsoft.Office.Interop.Visio.VisUnitCodes


Public Class Character
    ''' <summary>
    ''' The Character section row that every accessor targets, set once by the constructor and never
    ''' reassigned.
    ''' </summary>
    Private MyVisioRow As Row

    ''' <summary>
    ''' Resolves the row once, so formatting held in other rows of the section is never read or
    ''' changed through this object; the shape reference is kept only indirectly through the row.
    ''' </summary>
    Public Sub New(ByRef visShape As Shape)
        MyVisioRow = visShape.Section(visSectionCharacter).Row(VisRowIndices.visRowFirst)
    End Sub
#Region "CharRow Cells"
#Region "Cell Ace: Font"
    ''' <summary>
    ''' The value passes through the Short return type, so whatever GetCellResult yields is
    ''' converted to Short on the way out.
    ''' </summary>
    Public Function GetFontResult() As Short
        Return GetCellResult(MyVisioRow.Cell(visCharacterFont))
    End Function

    Public Function GetFontFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterFont))
    End Function

    ''' <summary>
    ''' The numeric overload writes a result value, while the String overload below writes a
    ''' formula; callers choose a constant or an expression by argument type alone.
    ''' </summary>
    Public Sub SetFont(ByVal value As Short)
        SetCellResult(MyVisioRow.Cell(visCharacterFont), value)
    End Sub

    Public Sub SetFont(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterFont), value)
    End Sub
#End Region
#Region "Cell Ace: Size"
    ''' <summary>
    ''' Without a unit code the conversion is left to GetCellResult's own default, so this and the
    ''' overload below can return different numbers for the same cell.
    ''' </summary>
    Public Overloads Function GetSizeResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visCharacterSize))
    End Function

    ''' <summary>
    ''' Lets the caller pick the unit the size is reported in, for example points rather than the
    ''' helper's default.
    ''' </summary>
    Public Overloads Function GetSizeResult(ByVal unitCode As VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(visCharacterSize), unitCode)
    End Function

    Public Function GetSizeFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterSize))
    End Function

    ''' <summary>
    ''' Mirrors the getter overloads: no unit code means the helper's default unit, which must match
    ''' the unit the caller intends.
    ''' </summary>
    Public Overloads Sub SetSize(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visCharacterSize), value)
    End Sub

    Public Overloads Sub SetSize(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(visCharacterSize), value, unitCode)
    End Sub

    ''' <summary>
    ''' Takes a formula string, so any units or references in it are interpreted by Visio rather
    ''' than converted here.
    ''' </summary>
    Public Overloads Sub SetSize(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterSize), value)
    End Sub
#End Region
#Region "Cell Ace: Scale"
    ''' <summary>
    ''' The scale is always read with visPercent, so getter and setter agree on percent units and
    ''' callers never choose a unit for this cell.
    ''' </summary>
    Public Function GetScaleResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visCharacterFontScale), visPercent)
    End Function

    Public Function GetScaleFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterFontScale))
    End Function

    ''' <summary>
    ''' Writes with visPercent to stay symmetric with GetScaleResult; a value read here can be
    ''' written back unchanged.
    ''' </summary>
    Public Sub SetScale(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visCharacterFontScale), value, visPercent)
    End Sub

    Public Sub SetScale(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterFontScale), value)
    End Sub
#End Region
#Region "Cell Ace: Character Spacing"
    ''' <summary>
    ''' Unlike Size, spacing has no unit-code overload, so it is always read and written in
    ''' GetCellResult's and SetCellResult's default unit.
    ''' </summary>
    Public Function GetSpacingResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visCharacterLetterspace))
    End Function

    Public Function GetSpacingFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterLetterspace))
    End Function

    Public Sub SetSpacing(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visCharacterLetterspace), value)
    End Sub

    Public Sub SetSpacing(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterLetterspace), value)
    End Sub
#End Region
#Region "Cell Ace: Color"
    ''' <summary>
    ''' Narrowed to Byte on return, so a cell value outside 0 to 255 cannot come back through this
    ''' getter; the formula getter returns the cell's text without that limit.
    ''' </summary>
    Public Function GetColorResult() As Byte
        Return GetCellResult(MyVisioRow.Cell(visCharacterColor))
    End Function


    Public Function GetColorFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterColor))
    End Function

    Public Sub SetColor(ByVal value As Byte)
        SetCellResult(MyVisioRow.Cell(visCharacterColor), value)
    End Sub

    Public Sub SetColor(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterColor), value)
    End Sub
#End Region
#Region "Cell Ace: Transparency"

    ''' <summary>
    ''' Read in percent like Scale, so the setter and getter round-trip in the same units.
    ''' </summary>
    Public Function GetTransparencyResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visCharacterColorTrans), visPercent)
    End Function

    Public Function GetTransparencyFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterColorTrans))
    End Function

    Public Sub SetTransparency(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visCharacterColorTrans), value, visPercent)
    End Sub

    Public Sub SetTransparency(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterColorTrans), value)
    End Sub
#End Region
#Region "Cell Ace: Style"

    ''' <summary>
    ''' Returned as a Byte, so the caller gets the numeric cell value and decodes it; no flags are
    ''' split out here.
    ''' </summary>
    Public Function GetStyleResult() As Byte
        Return GetCellResult(MyVisioRow.Cell(visCharacterStyle))
    End Function

    Public Function GetStyleFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterStyle))
    End Function

    Public Sub SetStyle(ByVal value As Byte)
        SetCellResult(MyVisioRow.Cell(visCharacterStyle), value)
    End Sub

    Public Sub SetStyle(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterStyle), value)
    End Sub
#End Region
#Region "Cell Ace: Case"

    ''' <summary>
    ''' Follows the same Byte read/write pattern as Style.
    ''' </summary>
    Public Function GetCaseResult() As Byte
        Return GetCellResult(MyVisioRow.Cell(visCharacterCase))
    End Function

    Public Function GetCaseFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterCase))
    End Function

    Public Sub SetCase(ByVal value As Byte)
        SetCellResult(MyVisioRow.Cell(visCharacterCase), value)
    End Sub

    Public Sub SetCase(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterCase), value)
    End Sub
#End Region
#Region "Cell Ace: Pos"
    ''' <summary>
    ''' Same Byte pattern as Case; the String overload further down lets the cell hold a formula
    ''' instead of a constant.
    ''' </summary>
    Public Function GetPosResult() As Byte
        Return GetCellResult(MyVisioRow.Cell(visCharacterPos))
    End Function
    Public Function GetPosFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterPos))
    End Function
    Public Sub SetPos(ByVal value As Byte)
        SetCellResult(MyVisioRow.Cell(visCharacterPos), value)
    End Sub
    Public Sub SetPos(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterPos), value)
    End Sub
#End Region

	#Region "Cell Ace: Strikethrough"
    ''' <summary>
    ''' Returned as Boolean, so VB's conversion maps any non-zero value to True and zero to False.
    ''' </summary>
    Public Function GetStrikethruResult() As Boolean
        Return GetCellResult(MyVisioRow.Cell(visCharacterStrikethru))
    End Function

    Public Function GetStrikethruFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterStrikethru))
    End Function

    ''' <summary>
    ''' The Boolean goes straight to SetCellResult, and how it becomes a cell value is left to that
    ''' helper.
    ''' </summary>
    Public Sub SetStrikethru(ByVal value As Boolean)
        SetCellResult(MyVisioRow.Cell(visCharacterStrikethru), value)
    End Sub

    Public Sub SetStrikethru(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterStrikethru), value)
    End Sub
#End Region

	#Region "Cell Ace : DoubleUnderline"
	''' <summary>
	''' Same Boolean pattern as Strikethru, applied to the double-underline cell.
	''' </summary>
	Public Function GetDoubleULineResult() As Boolean
		   Return GetCellResult(MyVisioRow.Cell(visCharacterDblUnderline))
	End Function

	Public Function GetDoubleULineFormula() As String
		 Return GetCellFormula(MyVisioRow.Cell(visCharacterDblUnderline))
	End Function

	Public Sub SetDoubleULine(ByVal value As Boolean)
		 SetCellResult(MyVisioRow.Cell(visCharacterDblUnderline), value)
	End Sub

	Public Sub SetDoubleULine(ByVal value As String)
		  SetCellFormula(MyVisioRow.Cell(visCharacterDblUnderline), value)
	End Sub
#End Region

	#Region "Cell Ace: Overline"
	''' <summary>
	''' Same Boolean read and write pair, here on the overline cell.
	''' </summary>
	Public Function GetOverlineResult() As Boolean
		   Return GetCellResult(MyVisioRow.Cell(visCharacterOverline))
	End Function

	Public Function GetOverlineFormula() As String
		 Return GetCellFormula(MyVisioRow.Cell(visCharacterOverline))
	End Function

	Public Sub SetOverline(ByVal value As Boolean)
		 SetCellResult(MyVisioRow.Cell(visCharacterOverline), value)
	End Sub

	Public Sub SetOverline(ByVal value As String)
		  SetCellFormula(MyVisioRow.Cell(visCharacterOverline), value)
	End Sub
#End Region

	#Region "Cell Ace: DoubleStrikethrough"
	''' <summary>
	''' Same Boolean pattern, on the double-strikethrough cell, which is separate from the single
	''' Strikethru cell above.
	''' </summary>
	Public Function GetDoubleStrikethroughResult() As Boolean
		   Return GetCellResult(MyVisioRow.Cell(visCharacterDoubleStrikethrough))
	End Function

	Public Function GetDoubleStrikethroughFormula() As String
		 Return GetCellFormula(MyVisioRow.Cell(visCharacterDoubleStrikethrough))
	End Function

	Public Sub SetDoubleStrikethrough(ByVal value As Boolean)
		 SetCellResult(MyVisioRow.Cell(visCharacterDoubleStrikethrough), value)
	End Sub

	Public Sub SetDoubleStrikethrough(ByVal value As String)
		  SetCellFormula(MyVisioRow.Cell(visCharacterDoubleStrikethrough), value)
	End Sub
 #End Region


#Region "Cell Ace: AsianFont"
    ''' <summary>
    ''' Short-typed like the main Font cell, so the same conversion on return applies.
    ''' </summary>
    Public Function GetAsianFontResult() As Short
        Return GetCellResult(MyVisioRow.Cell(visCharacterAsianFont))
    End Function
    Public Function GetAsianFontFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterAsianFont))
    End Function
    Public Sub SetAsianFont(ByVal value As Short)
        SetCellResult(MyVisioRow.Cell(visCharacterAsianFont), value)
    End Sub
    Public Sub SetAsianFont(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterAsianFont), value)
    End Sub
#End Region

#Region "Cell Ace: ComplexScriptFont"
    ''' <summary>
    ''' Same Short pattern as Font and AsianFont, on the complex-script font cell.
    ''' </summary>
    Public Function GetComplexScriptFontResult() As Short
        Return GetCellResult(MyVisioRow.Cell(visCharacterComplexScriptFont))
    End Function

    Public Function GetComplexScriptFontFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterComplexScriptFont))
    End Function

    Public Sub SetComplexScriptFont(ByVal value As Short)
        SetCellResult(MyVisioRow.Cell(visCharacterComplexScriptFont), value)
    End Sub

    Public Sub SetComplexScriptFont(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterComplexScriptFont), value)
    End Sub
#End Region

#Region "Cell Ace: LocalizeFont"

    ''' <summary>
    ''' Byte-typed, so it keeps the same 0 to 255 limit on return as the other Byte getters.
    ''' </summary>
    Public Function GetLocalizeFontResult() As Byte
        Return GetCellResult(MyVisioRow.Cell(visCharacterLocalizeFont))
    End Function

    Public Function GetLocalizeFontFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterLocalizeFont))
    End Function

    Public Sub SetLocalizeFont(ByVal value As Byte)
        SetCellResult(MyVisioRow.Cell(visCharacterLocalizeFont), value)
    End Sub

    Public Sub SetLocalizeFont(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterLocalizeFont), value)
    End Sub
#End Region

#Region "Cell Ace: ComplexScriptSize"

    ''' <summary>
    ''' Mirrors the Size region exactly, with default-unit and explicit-unit overloads for reading
    ''' and writing.
    ''' </summary>
    Public Overloads Function GetComplexScriptSizeResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visCharacterComplexScriptSize))
    End Function

    Public Overloads Function GetComplexScriptSizeResult(ByVal unitCode As VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(visCharacterComplexScriptSize), unitCode)
    End Function

    Public Function GetComplexScriptSizeFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterComplexScriptSize))
    End Function

    Public Overloads Sub SetComplexScriptSize(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visCharacterComplexScriptSize), value)
    End Sub

    ''' <summary>
    ''' The explicit unit code tells SetCellResult how to read value; for example, 12 with a points
    ''' code means 12 points no matter what the default unit is.
    ''' </summary>
    Public Overloads Sub SetComplexScriptSize(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(visCharacterComplexScriptSize), value, unitCode)
    End Sub

    Public Overloads Sub SetComplexScriptSize(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterComplexScriptSize), value)
    End Sub
#End Region

#Region "Cell Ace: LangID"
    ''' <summary>
    ''' Short-typed like the font cells; the String overload further down can store a formula in
    ''' place of a fixed identifier.
    ''' </summary>
    Public Function GetLangIDResult() As Short
        Return GetCellResult(MyVisioRow.Cell(visCharacterLangID))
    End Function
    Public Function GetLangIDFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visCharacterLangID))
    End Function
    Public Sub SetLangID(ByVal value As Short)
        SetCellResult(MyVisioRow.Cell(visCharacterLangID), value)
    End Sub
    Public Sub SetLangID(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visCharacterLangID), value)
    End Sub
#End Region
#End Region
End Class
