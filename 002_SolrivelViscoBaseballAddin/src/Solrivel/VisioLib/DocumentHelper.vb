' Looks up a master by name in a document and turns the COM error that Visio raises for an unknown
' name into a VisioMasterNotFoundException carrying the document and the name.
Option Explicit On
Option Strict On
Imports Microsoft.Office.Interop.Visio

Namespace Solrivel.VisioLib
''' <summary>
''' [図面] ヘルパー クラス。
''' </summary>
''' <remarks>
''' </remarks>
Friend Class DocumentHelper
    ''' <summary>
    ''' ネームの一致するマスタ シェイプを返します。
    ''' </summary>
    ''' <param name="visDoc">対象の図面の参照。</param>
    ''' <param name="masterName">参照するマスタのネーム。</param>
    ''' <returns>マスタ シェイプの参照。</returns>
    Public Overridable Function GetMaster(ByVal visDoc As Document, ByVal masterName As String) As Master

        If visDoc Is Nothing Then Throw New ArgumentNullException("visDoc")
        If masterName Is Nothing Then Throw New ArgumentNullException("masterName")

        Dim visMaster As Master

        ' A failed lookup surfaces as a COMException; the exception thrown in its place gets
        ' Nothing as its inner exception.
        Try
            visMaster = visDoc.Masters.Item(masterName)
        Catch ex As System.Runtime.InteropServices.COMException
            Throw New VisioMasterNotFoundException(visDoc, masterName, Nothing)
        End Try

        Return visMaster
    End Function
End Class
End Namespace
