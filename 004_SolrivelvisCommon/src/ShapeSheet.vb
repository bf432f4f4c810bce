' Gives access to the parts of one Visio shape's ShapeSheet. Each method builds a new wrapper
' around the stored shape, so nothing is cached and every call sees the shape's current state.
' OneDEndPoints and GroupProperties first check that the row they need exists and return Nothing
' when it does not. Dispose only clears the stored reference.
Imports Microsoft.Office.Interop

Public Class ShapeSheet
    Implements IDisposable

    Dim MyVisioShape As Visio.Shape

    Public Sub New(ByVal visShape As Visio.Shape)
        MyVisioShape = visShape
    End Sub

    ''' <summary>
    ''' Setting a new shape changes what later calls work on. A Geometries object returned earlier
    ''' keeps the shape it was built with.
    ''' </summary>
    Public Property Shape() As Visio.Shape
        Get
            Return MyVisioShape
        End Get
        Set(ByVal Value As Visio.Shape)
            MyVisioShape = Value
        End Set
    End Property

    Public Function OneDEndPoints() As OneDEndPoints
        ' visRowXForm1D exists only on 1-D shapes. When it is absent the function returns its
        ' default, Nothing.
        If MyVisioShape.RowExists(Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowXForm1D, False) Then
            Return New OneDEndPoints(MyVisioShape)
        End If
    End Function

    Public Function ShapeTransform() As ShapeTransform
        Return New ShapeTransform(MyVisioShape)
    End Function

    Public Function UserDefinedCells() As UserDefinedCells
        Return New UserDefinedCells(MyVisioShape)
    End Function

    Public Function CustomProperties() As CustomProperties
        Return New CustomProperties(MyVisioShape)
    End Function

    Public Function ConnectionPoints() As ConnectionPoints
        Return New ConnectionPoints(MyVisioShape)
    End Function

    Public Function Actions() As Actions
        Return New Actions(MyVisioShape)
    End Function

    Public Function Controls() As Controls
        Return New Controls(MyVisioShape)
    End Function

    Public Function Scratchies() As Scratchies
        Return New Scratchies(MyVisioShape)
    End Function

    Public Function Protection() As Protection
        Return New Protection(MyVisioShape)
    End Function

    Public Function Miscellaneous() As Miscellaneous
        Return New Miscellaneous(MyVisioShape)
    End Function

    Public Function LineFormat() As LineFormat
        Return New LineFormat(MyVisioShape)
    End Function

    Public Function FillFormat() As FillFormat
        Return New FillFormat(MyVisioShape)
    End Function

    Public Function TextFields() As TextFields
        Return New TextFields(MyVisioShape)
    End Function

    Public Function Character() As Character
        Return New Character(MyVisioShape)
    End Function

    Public Function TextBlockFormat() As TextBlockFormat
        Return New TextBlockFormat(MyVisioShape)
    End Function

    Public Function TextTransform() As TextTransform
        Return New TextTransform(MyVisioShape)
    End Function

    Public Function Events() As Events
        Return New Events(MyVisioShape)
    End Function

    Public Function Geometries() As Geometries
        Return New Geometries(MyVisioShape)
    End Function

    Public Function GroupProperties() As GroupProperties
        ' visRowGroup exists only on group shapes. For any other shape the function returns
        ' Nothing.
        If MyVisioShape.RowExists(Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowGroup, False) Then
            Return New GroupProperties(MyVisioShape)
        End If
    End Function

    ''' <summary>
    ''' Only sets the stored reference to Nothing. The Visio shape itself is not deleted or changed.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        MyVisioShape = Nothing
    End Sub

End Class
