Imports Microsoft.Office.Interop

''' <summary>
''' Shapes on a new drawing of the Visio stand-in (stubs/Interop) for the 004 library's tests.
''' </summary>
Friend Module StandIn
    Friend Const MM As Double = 1 / 25.4

    ''' <summary>A 20 mm x 10 mm rectangle on the first page of a new drawing.</summary>
    Friend Function NewShape() As Visio.Shape
        Return NewPage().DrawRectangle(0, 0, 20 * MM, 10 * MM)
    End Function

    Friend Function NewPage() As Visio.Page
        Return (New Visio.Application()).Documents.Add("").Pages(1)
    End Function
End Module
