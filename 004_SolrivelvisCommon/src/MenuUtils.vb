' Builds custom Visio menus and toolbar buttons for a document, or for the application when no
' document is set. Menu editing is a bracketed session. StartCreateCustomMenu puts a UIObject and
' its drawing-window menu set into shared fields. The Get and Add methods then read and change
' that menu set and the MenuItems lists the caller passes in. EndCreateCustomMenu re-enables the
' top menus, applies the UIObject to the document or the application, and clears both fields.
' Toolbar creation is separate: each call picks, edits and applies its own UIObject.
Imports Microsoft.Office.Interop.Visio
Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Holds the application and document that menu and toolbar calls target; a Nothing document sends
''' both kinds of work to the application's custom UI.
''' </summary>
Public Class MenuUtils
    Implements IDisposable
    Private MyVisioApplication As Microsoft.Office.Interop.Visio.Application
    Private MyVisioDocument As Microsoft.Office.Interop.Visio.Document
    ''' <summary>
    ''' Working menu UIObject, set by StartCreateCustomMenu and cleared by EndCreateCustomMenu; the
    ''' toolbar code uses a local object instead.
    ''' </summary>
    Private MyVisioUIObject As Microsoft.Office.Interop.Visio.UIObject
    ''' <summary>
    ''' Drawing-window menu set inside MyVisioUIObject. Every top-menu lookup and add reads it, so
    ''' those calls need a StartCreateCustomMenu first and fail with it Nothing.
    ''' </summary>
    Private MyVisioMenuSet As Microsoft.Office.Interop.Visio.MenuSet

#Region "プロパティ"

    ''' <summary>
    ''' Get/Set VisioApplication
    ''' </summary>
    Property Application() As Visio.Application
        Get
            Return MyVisioApplication
        End Get
        Set(ByVal value As Visio.Application)
            MyVisioApplication = value
        End Set
    End Property
    ''' <summary>
    ''' Get/Set VisioDocument
    ''' </summary>
    Property Document() As Visio.Document
        Get
            Return MyVisioDocument
        End Get
        Set(ByVal value As Visio.Document)
            ' EndCreateCustomMenu applies the menus to whichever document is held when it runs, so
            ' changing this mid-session changes the target.
            MyVisioDocument = value
        End Set
    End Property

#End Region

#Region "コンストラクタ/デストラクタ"

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="visApp">Visioアプリケーション</param>
    ''' <param name="visDoc">Visioドキュメント</param>
    Public Sub New(ByVal visApp As Visio.Application, ByVal visDoc As Visio.Document)
        ' visDoc may be Nothing, which makes StartCreateCustomMenu and the toolbar code work on
        ' the application's custom UI.
        MyVisioApplication = visApp
        MyVisioDocument = visDoc
    End Sub

    ''' <summary>
    ''' Dispose処理
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Only the references are dropped; further menu work needs Application and Document set
        ' again and a new StartCreateCustomMenu.
        MyVisioApplication = Nothing
        MyVisioDocument = Nothing
        MyVisioUIObject = Nothing
        MyVisioMenuSet = Nothing
    End Sub

#End Region

#Region "サブルーチン"

    ''' <summary>
    ''' カスタムメニューの作成
    ''' </summary>
    Public Sub StartCreateCustomMenu()
        ' Cleared first so an object left from an earlier session is never reused when neither
        ' source below supplies custom menus.
        MyVisioUIObject = Nothing

        ' The document's own custom menus are preferred as the starting point.
        ' Without a document the application's custom menus are edited, as the toolbar code does.
        If Not IsNothing(MyVisioDocument) Then
            MyVisioUIObject = MyVisioDocument.CustomMenus
        ElseIf Not IsNothing(MyVisioApplication.CustomMenus) Then
            MyVisioUIObject = MyVisioApplication.CustomMenus.Clone
        End If

        ' With no custom menus yet, the built-in menus are copied onto the document so edits start
        ' from the full standard set. Without a document the built-in copy itself is edited.
        If IsNothing(MyVisioUIObject) Then
            MyVisioUIObject = MyVisioApplication.BuiltInMenus
            MyVisioUIObject.UpdateUI()
            If Not IsNothing(MyVisioDocument) Then
                MyVisioDocument.SetCustomMenus(MyVisioUIObject)
                ' Cleared because the re-read just below supplies the object to edit whenever a
                ' document exists.
                MyVisioUIObject = Nothing
            End If
        End If

        ' With a document, the object edited is always whatever the document's CustomMenus
        ' returns, whether it already had custom menus or has just received the built-in copy.
        If Not IsNothing(MyVisioDocument) Then MyVisioUIObject = MyVisioDocument.CustomMenus
        ' visUIObjSetDrawing selects the menus of the drawing window; every later top-menu Get and
        ' Add works on this set only.
        MyVisioMenuSet = MyVisioUIObject.MenuSets.ItemAtID(Visio.VisUIObjSets.visUIObjSetDrawing)
    End Sub

    ''' <summary>
    ''' キャプションからトップメニューを取得
    ''' </summary>
    ''' <param name="Caption">メニューのキャプション</param>
    ''' <returns>見つからない場合はNothing</returns>
    Public Function GetTopMenuOBJ(ByVal Caption As String) As Visio.Menu
        Dim i As Integer
        Dim menuCaption As String
        Dim visMenu As Visio.Menu
        Dim topMenu As Visio.Menu = Nothing

        ' Scans in index order and stops at the first menu whose stored Caption equals the
        ' argument exactly, so the argument must match character for character.
        For i = 0 To MyVisioMenuSet.Menus.Count - 1
            visMenu = MyVisioMenuSet.Menus(i)
            ' Each menu visited, including the match, is disabled: with menus A, B, C and a search
            ' for B, A and B end disabled and C is untouched until EndCreateCustomMenu re-enables
            ' all.
            visMenu.Enabled = False
            menuCaption = visMenu.Caption
            If Caption = menuCaption Then
                topMenu = visMenu
                Exit For
            End If
        Next

        Return topMenu
    End Function

    ''' <summary>
    ''' インデックスからトップメニューを取得
    ''' </summary>
    ''' <param name="Index">メニューのインデックス</param>
    ''' <returns>取得できない場合はNothing</returns>
    Public Function GetTopMenuOBJ(ByVal Index As Integer) As Visio.Menu
        Dim visMenu As Visio.Menu
        Dim topMenu As Visio.Menu = Nothing

        ' Any failure of the indexer, such as an index past Count-1, is swallowed: with 5 menus,
        ' Index 7 returns Nothing.
        Try
            visMenu = MyVisioMenuSet.Menus(Index)
            topMenu = visMenu
        Catch ex As Exception
        End Try

        Return topMenu
    End Function

    ''' <summary>
    ''' キャプションからトップメニューのインデックスを取得
    ''' </summary>
    ''' <param name="Caption">メニューのキャプション</param>
    ''' <returns>見つからない場合は-1</returns>
    Public Function GetTopMenuIndex(ByVal Caption As String) As Integer
        Dim i As Integer
        ' Stays -1 when no caption matches or the menu set is empty.
        Dim menuIndex As Integer = -1
        Dim menuCaption As String
        Dim visMenu As Visio.Menu

        For i = 0 To MyVisioMenuSet.Menus.Count - 1
            visMenu = MyVisioMenuSet.Menus(i)
            ' Has the same disabling side effect as the caption lookup above.
            visMenu.Enabled = False
            menuCaption = visMenu.Caption
            If Caption = menuCaption Then
                menuIndex = i
                Exit For
            End If
        Next

        Return menuIndex
    End Function

    ''' <summary>
    ''' トップメニューを末尾に追加
    ''' </summary>
    ''' <param name="Caption">メニューのキャプション</param>
    Public Function AddTopMenu(ByVal Caption As String) As Visio.Menu
        ' Passing Count as the position appends: with 6 menus the new one lands at index 6.
        Dim visMenu As Visio.Menu = AddTopMenu(Caption, MyVisioMenuSet.Menus.Count)
        Return visMenu
    End Function

    ''' <summary>
    ''' トップメニューを指定位置に追加
    ''' </summary>
    ''' <param name="Caption">メニューのキャプション</param>
    ''' <param name="Index">追加位置</param>
    Public Function AddTopMenu(ByVal Caption As String, ByVal Index As Integer) As Visio.Menu
        ' AddAt inserts at Index and shifts the menus at and after it one place right, so indexes
        ' fetched earlier for those menus are then one too low.
        Dim visMenu As Visio.Menu = MyVisioMenuSet.Menus.AddAt(Index)
        visMenu.Caption = Caption
        visMenu.Visible = True
        Return visMenu
    End Function

    ''' <summary>
    ''' キャプションから子メニューを取得
    ''' </summary>
    ''' <param name="ChildMenuItems">子メニューの一覧</param>
    ''' <param name="Caption">メニューのキャプション</param>
    ''' <returns>見つからない場合はNothing</returns>
    Public Function GetChildMenuOBJ(ByVal ChildMenuItems As Visio.MenuItems, ByVal Caption As String) As Visio.MenuItem
        Dim i As Integer
        Dim itemCaption As String
        Dim visMenuItem As Visio.MenuItem
        Dim childMenu As Visio.MenuItem = Nothing

        ' Unlike the top-menu scans, child lookups leave Enabled untouched.
        For i = 0 To ChildMenuItems.Count - 1
            visMenuItem = ChildMenuItems(i)
            itemCaption = visMenuItem.Caption
            If Caption = itemCaption Then
                childMenu = visMenuItem
                Exit For
            End If
        Next

        Return childMenu
    End Function

    ''' <summary>
    ''' インデックスから子メニューを取得
    ''' </summary>
    ''' <param name="ChildMenuItems">子メニューの一覧</param>
    ''' <param name="Index">メニューのインデックス</param>
    ''' <returns>取得できない場合はNothing</returns>
    Public Function GetChildMenuOBJ(ByVal ChildMenuItems As Visio.MenuItems, ByVal Index As Integer) As Visio.MenuItem
        Dim visMenuItem As Visio.MenuItem
        Dim childMenu As Visio.MenuItem = Nothing

        ' Out-of-range or failing indexes give Nothing instead of an exception.
        Try
            visMenuItem = ChildMenuItems(Index)
            childMenu = visMenuItem
        Catch ex As Exception
        End Try

        Return childMenu
    End Function

    ''' <summary>
    ''' キャプションから子メニューのインデックスを取得
    ''' </summary>
    ''' <param name="ChildMenuItems">子メニューの一覧</param>
    ''' <param name="Caption">メニューのキャプション</param>
    ''' <returns>見つからない場合は-1</returns>
    Public Function GetChildMenuIndex(ByVal ChildMenuItems As Visio.MenuItems, ByVal Caption As String) As Object
        Dim i As Integer
        ' The result comes back boxed in an Object, -1 when no item matches or the list is empty.
        Dim itemIndex As Integer = -1
        Dim itemCaption As String
        Dim visMenuItem As Visio.MenuItem

        For i = 0 To ChildMenuItems.Count - 1
            visMenuItem = ChildMenuItems(i)
            itemCaption = visMenuItem.Caption
            If Caption = itemCaption Then
                itemIndex = i
                Exit For
            End If
        Next

        Return itemIndex
    End Function

    ''' <summary>
    ''' 子メニューを末尾に追加
    ''' </summary>
    ''' <param name="ChildMenuItems">子メニューの一覧</param>
    ''' <param name="Caption">メニューのキャプション</param>
    ''' <param name="ActionText">アクションテキスト</param>
    ''' <param name="AddOnName">[参照するライブラリ]</param>
    ''' <param name="AddOnArgs">実行するFunction名</param>
    Public Function AddChildMenu(ByVal ChildMenuItems As Visio.MenuItems, ByVal Caption As String, ByVal ActionText As String, ByVal AddOnName As String, ByVal AddOnArgs As String) As Visio.MenuItem
        ' Passing Count as the position appends after the last existing item.
        Dim visMenuItem As Visio.MenuItem = AddChildMenu(ChildMenuItems, Caption, ActionText, AddOnName, AddOnArgs, ChildMenuItems.Count)
        Return visMenuItem
    End Function

    ''' <summary>
    ''' 子メニューを指定位置に追加
    ''' </summary>
    ''' <param name="ChildMenuItems">子メニューの一覧</param>
    ''' <param name="Caption">メニューのキャプション</param>
    ''' <param name="ActionText">アクションテキスト</param>
    ''' <param name="AddOnName">[参照するライブラリ]</param>
    ''' <param name="AddOnArgs">実行するFunction名</param>
    ''' <param name="Index">追加位置</param>
    Public Function AddChildMenu(ByVal ChildMenuItems As Visio.MenuItems, ByVal Caption As String, ByVal ActionText As String, ByVal AddOnName As String, ByVal AddOnArgs As String, ByVal Index As Integer) As Visio.MenuItem
        ' Inserts at Index, shifting later items right; AddOnName and AddOnArgs name the add-on
        ' and its arguments run when the item is chosen.
        Dim visMenuItem As Visio.MenuItem = ChildMenuItems.AddAt(Index)
        visMenuItem.Caption = Caption
        visMenuItem.ActionText = ActionText
        visMenuItem.AddOnName = AddOnName
        visMenuItem.AddOnArgs = AddOnArgs
        visMenuItem.CmdNum = 0
        Return visMenuItem
    End Function

    ''' <summary>
    ''' 子メニューにセパレータを末尾に追加
    ''' </summary>
    ''' <param name="ChildMenuItems">子メニューの一覧</param>
    Public Function AddChildSeparater(ByVal ChildMenuItems As Visio.MenuItems) As Visio.MenuItem
        Dim visMenuItem As Visio.MenuItem = AddChildSeparater(ChildMenuItems, ChildMenuItems.Count)
        Return visMenuItem
    End Function

    ''' <summary>
    ''' 子メニューにセパレータを指定位置に追加
    ''' </summary>
    ''' <param name="ChildMenuItems">子メニューの一覧</param>
    ''' <param name="Index">追加位置</param>
    Public Function AddChildSeparater(ByVal ChildMenuItems As Visio.MenuItems, ByVal Index As Integer) As Visio.MenuItem
        ' The separator is an item with no caption, action text or add-on, only CmdNum set to 0.
        Dim visMenuItem As Visio.MenuItem = ChildMenuItems.AddAt(Index)
        visMenuItem.CmdNum = 0
        Return visMenuItem
    End Function

    ''' <summary>
    ''' Matches the Integer MenuSetKind parameter of EndCreateCustomMenu, where 1 targets the
    ''' document and any other value the application.
    ''' </summary>
    Public Enum eMenuSetKind
        Application = 0
        Document = 1
    End Enum

    ''' <summary>
    ''' カスタムメニューの終了処理
    ''' </summary>
    Public Sub EndCreateCustomMenu(Optional ByVal MenuSetKind As Integer = eMenuSetKind.Document)
        Dim i As Integer

        ' Re-enables every top menu, undoing the caption lookups and covering menus added during
        ' the session.
        With MyVisioMenuSet.Menus
            For i = 0 To .Count - 1
                .Item(i).Enabled = True
            Next
        End With

        MyVisioUIObject.UpdateUI()

        ' With Document, MyVisioDocument must be set at this point; pass Application to end a
        ' session begun without a document.
        If MenuSetKind = eMenuSetKind.Document Then
            MyVisioDocument.SetCustomMenus(MyVisioUIObject)
        Else
            MyVisioApplication.SetCustomMenus(MyVisioUIObject)
        End If

        ' Cleared so that any further Get or Add call needs a new StartCreateCustomMenu.
        MyVisioMenuSet = Nothing
        MyVisioUIObject = Nothing


    End Sub

    ''' <summary>
    ''' カスタムツールバーの作成
    ''' </summary>
    ''' <param name="ToolbarCaption">カスタムアイコンをセットするカスタムツールバーの[キャプション]</param>
    ''' <param name="AddOnName">[参照するライブラリ]</param>
    ''' <param name="AddOnArgs">実行するFunction名</param>
    ''' <param name="IconName">アイコンファイル名</param>
    Public Sub CreateCustomToolbar(ByVal ToolbarCaption As String, ByVal ActionText As String, ByVal AddOnName As String, ByVal AddOnArgs As String, ByVal IconName As String)
        ' This overload treats IconName as an icon file path; the Integer overload passes a
        ' built-in FaceID instead.
        CmnCreateCustomToolbar(ToolbarCaption, ActionText, AddOnName, AddOnArgs, IconName)
    End Sub

    Public Sub CreateCustomToolbar(ByVal ToolbarCaption As String, ByVal ActionText As String, ByVal AddOnName As String, ByVal AddOnArgs As String, ByVal IconName As Integer)
        ' The empty argument leaves IconFileName at its empty default, so only the FaceID branch
        ' can apply.
        CmnCreateCustomToolbar(ToolbarCaption, ActionText, AddOnName, AddOnArgs, , IconName)
    End Sub


    ''' <summary>
    ''' カスタムツールバーの作成
    ''' </summary>
    ''' <param name="ToolbarCaption">カスタムアイコンをセットするカスタムツールバーの[キャプション]</param>
    ''' <param name="AddOnName">[参照するライブラリ]</param>
    ''' <param name="AddOnArgs">実行するFunction名</param>
    ''' <param name="IconFileName">アイコンファイル名</param>
    Private Sub CmnCreateCustomToolbar(ByVal ToolbarCaption As String, ByVal ActionText As String, ByVal AddOnName As String, ByVal AddOnArgs As String, Optional ByVal IconFileName As String = "", Optional ByVal FaceID As Integer = -1)
        Dim i, j As Integer
        Dim Toolbar As Microsoft.Office.Interop.Visio.Toolbar
        Dim ToolbarItem As Microsoft.Office.Interop.Visio.ToolbarItem
        Dim ToolbarItems As Microsoft.Office.Interop.Visio.ToolbarItems
        Dim Toolbars As Microsoft.Office.Interop.Visio.Toolbars
        Dim ToolbarSet As Microsoft.Office.Interop.Visio.ToolbarSet
        Dim ToolbarSets As Microsoft.Office.Interop.Visio.ToolbarSets
        Dim UIObject As Microsoft.Office.Interop.Visio.UIObject
        Dim ITEMno As Integer

        Try
            ' Source order: the document's custom toolbars, then a clone of the application's
            ' custom toolbars, then the built-in toolbars.
            If IsNothing(MyVisioDocument) Then
                If IsNothing(MyVisioApplication.CustomToolbars) Then
                    ' In this branch the built-in object itself is edited and applied, not a
                    ' clone.
                    UIObject = MyVisioApplication.BuiltInToolbars(0)
                Else
                    UIObject = MyVisioApplication.CustomToolbars.Clone
                End If
            Else
                If IsNothing(MyVisioDocument.CustomToolbars) Then
                    If IsNothing(MyVisioApplication.CustomToolbars) Then
                        UIObject = MyVisioApplication.BuiltInToolbars(0)
                    Else
                        UIObject = MyVisioApplication.CustomToolbars.Clone
                    End If
                Else
                    UIObject = MyVisioDocument.CustomToolbars
                End If

            End If
            ToolbarSets = UIObject.ToolbarSets
            ToolbarSet = ToolbarSets.ItemAtID(Visio.VisUIObjSets.visUIObjSetDrawing)
            Toolbars = ToolbarSet.Toolbars
            ' -1 marks that no toolbar in the drawing set has the requested caption.
            i = -1
            For j = 0 To Toolbars.Count - 1
                Toolbar = Toolbars(j)
                If Toolbar.Caption = ToolbarCaption Then
                    i = j
                    Exit For
                End If
            Next

            ' A missing toolbar is appended with the caption; an existing one is reused, so
            ' repeated calls never add a second toolbar of that caption.
            If i < 0 Then
                Toolbar = Toolbars.AddAt(Toolbars.Count)
                Toolbar.Caption = ToolbarCaption
            Else
                Toolbar = Toolbars(i)
            End If
            ToolbarItems = Toolbar.ToolbarItems
            ITEMno = -1
            For j = 0 To ToolbarItems.Count - 1
                ToolbarItem = ToolbarItems(j)
                ' A button is identified by AddOnName and AddOnArgs together; ActionText and icon
                ' are not compared, and a matching button is reused unchanged.
                If ToolbarItem.AddOnName.Equals(AddOnName) And _
                    ToolbarItem.AddOnArgs.Equals(AddOnArgs) Then
                    ITEMno = j
                    Exit For
                End If
            Next
            If ITEMno < 0 Then
                ToolbarItem = ToolbarItems.Add()
                ToolbarItem.ActionText = ActionText
                ToolbarItem.AddOnName = AddOnName
                ToolbarItem.CntrlType = 2
                ToolbarItem.AddOnArgs = AddOnArgs
                ' 組み込みアイコンでない場合
                If IconFileName <> "" Then
                    ' The icon is set only when the file exists; a missing file leaves the button
                    ' without a custom icon and raises no error.
                    If System.IO.File.Exists(IconFileName) Then
                        ToolbarItem.IconFileName(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(IconFileName), System.IO.Path.GetFileName(IconFileName)))
                    End If
                ElseIf FaceID <> -1 Then
                    ' Reached only when no icon file name was given; the default -1 means no
                    ' FaceID.
                    ToolbarItem.FaceID = FaceID
                End If
            Else
                ToolbarItem = ToolbarItems(ITEMno)
            End If
            ' Applies to new and reused buttons alike: without a document the button is disabled
            ' and the set goes to the application, with one it is enabled and goes to the
            ' document.
            If IsNothing(MyVisioDocument) Then
                ToolbarItem.Enabled = False
                MyVisioApplication.SetCustomToolbars(UIObject)
            Else
                ToolbarItem.Enabled = True
                MyVisioDocument.SetCustomToolbars(UIObject)
            End If

        Catch ex As Exception
            ' Callers receive a plain Exception carrying only the original message.
            Throw New Exception(ex.Message)
        End Try

    End Sub

#End Region

End Class
