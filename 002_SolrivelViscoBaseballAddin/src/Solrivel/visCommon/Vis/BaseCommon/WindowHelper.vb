Imports Visio = Microsoft.Office.Interop.Visio

Namespace Solrivel.visCommon.Vis.BaseCommon

    ''' <summary>
    ''' モードレスのフォームを Visio のメインウィンドウの子(Owner)にして、Visio の前面に置く。
    ''' メインウィンドウは Application.WindowHandle32 のハンドルから探す。
    ''' </summary>
    Friend Class WindowHelper

        ''' <summary>
        ''' フォームの Owner を Visio のメインウィンドウにする。見つからないときは何もしない。
        ''' </summary>
        Public Sub SetFormToVisioChild(ByVal form As Form, ByVal visApp As Visio.Application)
            ' The owner is found only when Visio's main window maps to a WinForms Form in this
            ' process. Otherwise nothing changes and the form keeps its current owner.
            Dim owner As Form = getVisioMainForm(visApp)
            ' The identity check stops a form from being made its own owner, which WinForms
            ' rejects with an exception.
            If owner IsNot Nothing AndAlso owner IsNot form Then
                form.Owner = owner
            End If
        End Sub

        ''' <summary>
        ''' フォームを Visio のメインウィンドウ(見つからないときは画面)の中央に置く。
        ''' StartPosition が Manual のときに表示前に呼ぶ。
        ''' </summary>
        Public Sub SetFormLocationToVisioCenter(ByVal form As Form, ByVal visApp As Visio.Application)
            Dim owner As Form = getVisioMainForm(visApp)
            Dim area As Rectangle
            If owner IsNot Nothing Then
                area = owner.Bounds
            Else
                area = Screen.PrimaryScreen.WorkingArea
            End If
            ' Integer division centres the form. For example, an area at Left 100 and Width 1000
            ' with a form 300 wide gives X = 100 + 700 \ 2 = 450.
            form.Location = New Point(area.Left + (area.Width - form.Width) \ 2, area.Top + (area.Height - form.Height) \ 2)
        End Sub

        ''' <summary>
        ''' フォームを Visio のメインウィンドウから切り離す(閉じたフォームの破棄の前に呼ぶ)。
        ''' </summary>
        Public Sub ResetFormToVisioChild(ByVal form As Form)
            ' Clearing Owner detaches the form from the Visio window.
            form.Owner = Nothing
        End Sub

        ''' <summary>
        ''' Visio のメインウィンドウのフォーム。同じプロセスのフォームでなければ Nothing。
        ''' </summary>
        Private Function getVisioMainForm(ByVal visApp As Visio.Application) As Form
            Dim hwnd As Integer = visApp.WindowHandle32
            ' A zero handle means there is no main window and is treated the same as not found.
            If hwnd = 0 Then Return Nothing
            ' TryCast returns Nothing when the handle maps to no control or to a control that is
            ' not a Form.
            Return TryCast(Control.FromHandle(New IntPtr(hwnd)), Form)
        End Function

    End Class

End Namespace
