' Recognizes Masu and Inning shapes and wraps them in their classes. A shape counts only when it
' is a group and its User.ShapeKind cell reads exactly "Masu" or "Inning"; the cell is read
' through Globals.VisLib, which must be set first. The selection helpers look only at the first
' selected item and return Nothing when nothing matches.
Imports Microsoft.Office.Interop.Visio
Imports Visio = Microsoft.Office.Interop.Visio

Friend Class ViscoShapeHelper

    Public Shared Function GetMasuIfShapeIsMasu(ByVal shape As Visio.Shape) As Masu
        If IsMasuShape(shape) Then
            Return New Masu(shape)
        End If

        Return Nothing
    End Function

    Public Shared Function GetInningIfShapeIsInning(ByVal shape As Visio.Shape) As Inning
        If IsInningShape(shape) Then
            Return New Inning(shape)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' A Nothing shape or a non-group shape gives False without reading any cell; the kind is
    ''' compared case-sensitively.
    ''' </summary>
    Public Shared Function IsMasuShape(ByVal shape As Visio.Shape) As Boolean
        If Not IsNothing(shape) AndAlso shape.Type = Microsoft.Office.Interop.Visio.VisShapeTypes.visTypeGroup Then
            Dim shapeType As String = Globals.VisLib.ShapeHelper.GetCellResultStr(shape, CellNames.UserShapeKind)
            If String.Equals(shapeType, "Masu") Then
                Return True
            End If
        End If
        Return False
    End Function

    Public Shared Function IsInningShape(ByVal shape As Visio.Shape) As Boolean
        If Not IsNothing(shape) AndAlso shape.Type = Microsoft.Office.Interop.Visio.VisShapeTypes.visTypeGroup Then
            Dim shapeType As String = Globals.VisLib.ShapeHelper.GetCellResultStr(shape, CellNames.UserShapeKind)
            If String.Equals(shapeType, "Inning") Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' A selection that already reports items returns Nothing. Only an empty selection is switched
    ''' to sub-shape iteration and its first item checked. Finally sets the mode to skip super- and
    ''' sub-shapes whether or not the switch found anything, rather than restoring the earlier mode.
    ''' </summary>
    Public Shared Function GetMasuFromSelection(ByVal selection As Visio.Selection) As Masu
        If selection.Count > 0 Then ' ### 会話型でのみ選択されている可能性があるため。
        Else
            selection.IterationMode = Microsoft.Office.Interop.Visio.VisSelectMode.visSelModeOnlySub
            Try
                If selection.Count > 0 Then
                    Dim shape As Visio.Shape = selection.Item(1)
                    Return GetMasuIfShapeIsMasu(shape)
                End If
            Finally
                selection.IterationMode = Microsoft.Office.Interop.Visio.VisSelectMode.visSelModeSkipSuper _
                                        Or Microsoft.Office.Interop.Visio.VisSelectMode.visSelModeSkipSub
            End Try
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Checks only the first item, using whatever iteration mode the selection currently has.
    ''' </summary>
    Public Shared Function GetInningFromSelection(ByVal selection As Visio.Selection) As Inning
        If selection.Count > 0 Then
            Dim shape As Visio.Shape = selection.Item(1)
            Return GetInningIfShapeIsInning(shape)
        End If
        Return Nothing
    End Function
End Class
