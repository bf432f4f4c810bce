Imports Visio = Microsoft.Office.Interop.Visio

'Properties of UserDefined Cell
' -0 Value
' -1 Prompt
Public Class UserDefinedCell
    ''' <summary>
    ''' Every member reads or writes through this row. After Delete it is Nothing, and any
    ''' further call on this instance raises NullReferenceException.
    ''' </summary>
    Private MyVisioRow As Visio.Row   'The VISIO Row object

#Region "Methods"

    ''' <summary>
    ''' The row is stored unchecked, so passing Nothing only fails at the first later call.
    ''' </summary>
    Public Sub New(ByRef row As Visio.Row)
        MyVisioRow = row
    End Sub

    Public Function GetName() As String
        'Returns the Name
        Return MyVisioRow.Name
    End Function

    Public Sub SetName(ByVal name As String)
        SetRowName(MyVisioRow, name)
    End Sub

    Public Function GetValueResult() As Double
        'Returns the value resulting of the calculated formula, in inches
        Return CDbl(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visUserValue)))
    End Function

    Public Function GetValueResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        'Returns the value resulting of the calculated formula, in specified units
        Return CDbl(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visUserValue), unitCode))
    End Function

    ''' <summary>
    ''' With the default True this returns the cell's text, not its formula. Pass False to get
    ''' the formula itself.
    ''' </summary>
    Public Function GetValueFormula(Optional ByVal valueIsText As Boolean = True) As String
        'Returns the formula of the Value
        If valueIsText = True Then
            Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visUserValue))
        Else
            Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visUserValue))
        End If
    End Function

    Public Sub SetValue(ByVal value As Double)
        'Sets the Value to a result value, in inches
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visUserValue), value)
    End Sub

    Public Sub SetValue(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        'Sets the Value to a result value, in the specified unit
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visUserValue), value, unitCode)
    End Sub

    ''' <summary>
    ''' A String argument always picks this overload, even when it holds a number. So "2" is
    ''' written as text by default and never passes through the Double overloads.
    ''' </summary>
    Public Sub SetValue(ByVal value As String, Optional ByVal valueIsText As Boolean = True)
        'Sets the Value to a formula
        If valueIsText = True Then
            SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visUserValue), value)
        Else
            SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visUserValue), value)
        End If
    End Sub

    Public Function GetPrompt() As String
        'Returns the Prompt
        Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visUserPrompt))
    End Function

    Public Sub SetPrompt(ByVal value As String)
        'Sets the Prompt
        SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visUserPrompt), value)
    End Sub

    ''' <summary>
    ''' The row is removed by the index it has at the time of the call, and only from the User
    ''' section of its own shape.
    ''' </summary>
    Public Sub Delete()
        'Deletes itself from it's collection
        MyVisioRow.Shape.DeleteRow(Visio.VisSectionIndices.visSectionUser, MyVisioRow.Index)
        ' Clearing the reference makes any later call on this instance raise
        ' NullReferenceException.
        MyVisioRow = Nothing
    End Sub

#End Region
End Class

'Properties of CustomProperty Cell
'-0 Value          visCustPropsValue
'-1 Prompt         visCustPropsPrompt
'-2 Label          visCustPropsLabel
'-3 Format         visCustPropsFormat
'-4 SortKey        visCustPropsSortKey
'-5 Type           visCustPropsType 'As Int16
'-6 Invisible      visCustPropsInvisible
'-7 Ask            visCustPropsAsk
'-14 LangID         visCustPropsLangID 'As Int16
'-15 Calendar       visCustPropsCalendar 'As Byte
Public Class CustomProperty
    ''' <summary>
    ''' Every member reads or writes through this row. After Delete it is Nothing, and further
    ''' calls on this instance fail.
    ''' </summary>
    Private MyVisioRow As Visio.Row   'The VISIO Row object


#Region "Methods"

    Public Sub New(ByRef row As Visio.Row)
        MyVisioRow = row
    End Sub

    Public Function GetName() As String
        'Returns the Name
        Return MyVisioRow.Name
    End Function

    Public Sub SetName(ByVal name As String)
        SetRowName(MyVisioRow, name)
    End Sub

    Public Function GetValueResult() As Double
        'Returns the value resulting of the calculated formula, in inches
        Return CDbl(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsValue)))
    End Function

    Public Function GetValueResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        'Returns the value resulting of the calculated formula, in specified units
        Return CDbl(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsValue), unitCode))
    End Function

    ''' <summary>
    ''' With the default True this returns the cell's text, not its formula. Pass False to get
    ''' the formula itself.
    ''' </summary>
    Public Function GetValueFormula(Optional ByVal valueIsText As Boolean = True) As String
        'Returns the formula of the Value
        If valueIsText = True Then
            Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsValue))
        Else
            Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsValue))
        End If
    End Function

    Public Sub SetValue(ByVal value As Double)
        'Sets the Value to a result value, in inches
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsValue), value)
    End Sub

    Public Sub SetValue(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        'Sets the Value to a result value, in the specified unit
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsValue), value, unitCode)
    End Sub

    ''' <summary>
    ''' A String argument always lands here, so a numeric string is stored as text unless
    ''' valueIsText is False.
    ''' </summary>
    Public Sub SetValue(ByVal value As String, Optional ByVal valueIsText As Boolean = True)
        'Sets the Value to a formula
        If valueIsText = True Then
            SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsValue), value)
        Else
            SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsValue), value)
        End If
    End Sub

    Public Function GetPrompt() As String
        'Returns the Prompt
        Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsPrompt))
    End Function

    Public Sub SetPrompt(ByVal value As String)
        'Sets the Prompt
        SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsPrompt), value)
    End Sub

    Public Function GetLabel() As String
        'Returns the Label
        Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsLabel))
    End Function

    Public Sub SetLabel(ByVal value As String)
        'Sets the Label
        SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsLabel), value)
    End Sub

    Public Function GetFormat() As String
        'Returns the format
        Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsFormat))
    End Function

    Public Sub SetFormat(ByVal value As String)
        'Sets the Format
        SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsFormat), value)
    End Sub

    Public Function GetSortKey() As String
        'Returns the Sort key
        Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsSortKey))
    End Function

    Public Sub SetSortKey(ByVal value As String)
        'Sets the Sort Key
        SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsSortKey), value)
    End Sub

    ''' <summary>
    ''' CShort rounds a fractional result to the nearest even integer, so 2.5 gives 2 and 3.5
    ''' gives 4. It throws OverflowException outside -32768 to 32767.
    ''' </summary>
    Public Function GetTypeResult() As Int16
        'Returns the Type
        Return CShort(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsType)))
    End Function

    Public Function GetTypeFormula() As String
        'Returns the Type
        Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsType))
    End Function

    ''' <summary>
    ''' The Int16 overload writes a result, while the String overload below writes a formula.
    ''' SetType("1") therefore stores a formula, not text.
    ''' </summary>
    Public Sub SetType(ByVal value As Int16)
        'Sets the Type
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsType), value)
    End Sub

    Public Sub SetType(ByVal value As String)
        'Sets the Type
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsType), value)
    End Sub

    ''' <summary>
    ''' CBool turns a result of 0 into False and any other number into True.
    ''' </summary>
    Public Function GetInvisibleResult() As Boolean
        'Returns the Invisible flag
        Return CBool(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsInvisible)))
    End Function

    Public Function GetInvisibleFormula() As String
        'Returns the Invisible flag
        Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsInvisible))
    End Function

    Public Sub SetInvisible(ByVal value As Boolean)
        'Sets the Invisible flag
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsInvisible), value)
    End Sub

    ''' <summary>
    ''' The string is written as a formula, not as a Boolean result.
    ''' </summary>
    Public Sub SetInvisible(ByVal value As String)
        'Sets the Invisible flag
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsInvisible), value)
    End Sub

    Public Function GetAskResult() As Boolean
        'Returns the Ask flag
        Return CBool(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsAsk)))
    End Function

    Public Function GetAskFormula() As String
        'Returns the Ask flag
        Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsAsk))
    End Function

    Public Sub SetAsk(ByVal value As Boolean)
        'Sets the Ask flag
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsAsk), value)
    End Sub

    Public Sub SetAsk(ByVal value As String)
        'Sets the Ask flag
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsAsk), value)
    End Sub

    ''' <summary>
    ''' CShort rounds fractions to the nearest even integer and throws OverflowException outside
    ''' -32768 to 32767.
    ''' </summary>
    Public Function GetLangIDResult() As Int16
        'Returns the LangID
        Return CShort(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsLangID)))
    End Function

    Public Function GetLangIDFormula() As String
        'Returns the LangID
        Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsLangID))
    End Function

    Public Sub SetLangID(ByVal value As Int16)
        'Sets the LangID
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsLangID), value)
    End Sub

    Public Sub SetLangID(ByVal value As String)
        'Sets the LangID
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsLangID), value)
    End Sub

    ''' <summary>
    ''' CByte rounds fractions, so 2.5 gives 2. It throws OverflowException for results below 0
    ''' or above 255.
    ''' </summary>
    Public Function GetCalendarResult() As Byte
        'Returns the Calendar
        Return CByte(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsCalendar)))
    End Function

    Public Function GetCalendarFormula() As String
        'Returns the Calendar
        Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsCalendar))
    End Function

    Public Sub SetCalendar(ByVal value As Byte)
        'Sets the Calendar
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsCalendar), value)
    End Sub

    Public Sub SetCalendar(ByVal value As String)
        'Sets the Calendar
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCustPropsCalendar), value)
    End Sub

    ''' <summary>
    ''' The row is removed by its current index from the custom property section only.
    ''' </summary>
    Public Sub Delete()
        'Deletes itself from it's collection
        MyVisioRow.Shape.DeleteRow(Visio.VisSectionIndices.visSectionProp, MyVisioRow.Index)
        ' Clearing the reference makes any later call on this instance raise
        ' NullReferenceException.
        MyVisioRow = Nothing
    End Sub


#End Region
End Class
