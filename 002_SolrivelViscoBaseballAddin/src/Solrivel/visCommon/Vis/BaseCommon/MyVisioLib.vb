Imports Visio = Microsoft.Office.Interop.Visio
Imports Solrivel.Visco.BaseballAddin.Solrivel.VisioLib

Namespace Solrivel.visCommon.Vis.BaseCommon

    ''' <summary>
    ''' アドインが使う Visio 操作クラスをまとめて持つ。Connect.OnConnection で一つだけ作り、
    ''' Globals.VisLib から使う。
    ''' </summary>
    Friend Class MyVisioLib
        ''' <summary>
        ''' The three helpers are created once in the constructor and never replaced, so every
        ''' caller shares the same instances.
        ''' </summary>
        Private ReadOnly mShapeHelper As ShapeHelper
        Private ReadOnly mMarkerEventContextManager As MarkerEventContextManager
        Private ReadOnly mWindowHelper As WindowHelper

        Public Sub New(ByVal visApp As Visio.Application)
            ' A null application is rejected before any helper is created.
            If visApp Is Nothing Then Throw New ArgumentNullException("visApp")

            mShapeHelper = New ShapeHelper()
            ' sid はリボンとシェイプシートのマーカー文字列と同じ値
            mMarkerEventContextManager = New MarkerEventContextManager(visApp, Constants.SolutionID)
            mWindowHelper = New WindowHelper()
        End Sub

        ''' <summary>
        ''' These getters return the stored instances and never create new ones.
        ''' </summary>
        Public ReadOnly Property ShapeHelper As ShapeHelper
            Get
                Return mShapeHelper
            End Get
        End Property

        Public ReadOnly Property MarkerEventContextManager As MarkerEventContextManager
            Get
                Return mMarkerEventContextManager
            End Get
        End Property

        Public ReadOnly Property WindowHelper As WindowHelper
            Get
                Return mWindowHelper
            End Get
        End Property
    End Class

End Namespace
