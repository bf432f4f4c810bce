Option Explicit On
Option Strict On

Namespace Solrivel.VisioLib
''' <summary>
''' This is the common base class, so callers can catch every "not found" case from these helpers
''' with a single handler.
''' </summary>
Friend Class VisioObjectNotFoundException : Inherits System.Exception

    ''' <summary>
    ''' Every class in this namespace repeats these three constructors, which only pass through to
    ''' System.Exception, so Message falls back to the framework's default text when none is given
    ''' and InnerException stays Nothing unless supplied.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Friend Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

''' <summary>
''' Deriving from VisioObjectNotFoundException lets this type be caught on its own or together with
''' the master, cell, layer and page variants.
''' </summary>
Friend Class VisioShapeNotFoundException : Inherits VisioObjectNotFoundException
    Friend Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Friend Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>
    ''' Only shapeName appears in the message.
    ''' </summary>
    Friend Sub New(ByVal visPage As Microsoft.Office.Interop.Visio.Page, ByVal shapeName As String, ByVal innerException As Exception)
        ' shapeName fills the {0} slot of the Japanese message, so "Bat1" yields 図形 'Bat1'
        ' が見つかりません。, and a Nothing shapeName leaves the quotes empty.
        MyBase.New(String.Format("図形 '{0}' が見つかりません。", shapeName), innerException)
    End Sub

    ''' <summary>
    ''' This overload differs from the Page one only in the type of the first parameter, which is
    ''' never read, so passing Nothing for visShape is harmless here, unlike in the cell exception.
    ''' </summary>
    Friend Sub New(ByVal visShape As Microsoft.Office.Interop.Visio.Shape, ByVal shapeName As String, ByVal innerException As Exception)
        MyBase.New(String.Format("図形 '{0}' が見つかりません。", shapeName), innerException)
    End Sub
End Class

Friend Class VisioMasterNotFoundException : Inherits VisioObjectNotFoundException
    Friend Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Friend Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>
    ''' visDoc is not used when the message is built, and only masterName is inserted into it.
    ''' </summary>
    Friend Sub New(ByVal visDoc As Microsoft.Office.Interop.Visio.Document, ByVal masterName As String, ByVal innerException As Exception)
        MyBase.New(String.Format("マスタ シェイプ '{0}' が見つかりません。", masterName), innerException)
    End Sub
End Class

Friend Class VisioCellNotFoundException : Inherits VisioObjectNotFoundException
    Friend Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Friend Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>
    ''' visShape.Name is read while the message is built, so visShape must not be Nothing.
    ''' </summary>
    Friend Sub New(ByVal visShape As Microsoft.Office.Interop.Visio.Shape, ByVal cellName As String, ByVal innerException As Exception)
        ' A shape named "Ball" and cellName "Width" yield 図形 'Ball' にセル 'Width' が見つかりません。, and
        ' String.Format writes Nothing arguments as empty text.
        MyBase.New(String.Format("図形 '{0}' にセル '{1}' が見つかりません。", visShape.Name, cellName), innerException)
    End Sub
End Class

''' <summary>
''' This class has only the pass-through constructors, so callers must write the whole message text
''' themselves.
''' </summary>
Friend Class VisioLayerNotFoundException : Inherits VisioObjectNotFoundException
    Friend Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Friend Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

Friend Class VisioPageNotFoundException : Inherits VisioObjectNotFoundException
    Friend Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Friend Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    Friend Sub New(ByVal visDoc As Microsoft.Office.Interop.Visio.Document, ByVal pageName As String, ByVal innerException As Exception)
        ' As in the master overload, visDoc goes unread and pageName alone fills the message.
        MyBase.New(String.Format("図面ページ '{0}' が見つかりません。", pageName), innerException)
    End Sub
End Class
End Namespace
