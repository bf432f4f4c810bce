' Holds the named parameters of a marker-event context string and resolves them back to Visio
' objects. The string is split on '/' into key=value pairs stored in a StringDictionary. The Set
' methods write document, page and shape indices into the same dictionary, and the Get methods
' read them back: GetShape calls GetPage, which calls GetDocument. IsValid compares the stored sid
' with the solution ID given to the constructor, and ToString writes the pairs out again in a form
' the parser can read.
Option Explicit On
Option Strict On
Imports System.Collections.Specialized
Imports Solrivel.Visco.BaseballAddin.Solrivel.VisioLib
Imports Microsoft.Office.Interop.Visio

''' <summary>
''' マスタ シェイプに設定されている [MarkerEvent] セクション行のコンテキストを表します。
''' </summary>
''' <remarks>
''' このクラスを使用すると、マスタ シェイプのコンテキスト文字列の先頭に表示されるコンテキスト ID の応答をサポートします。コンテキスト ID 以降の引数は、名前付きパラメータの形式で受け渡すことが可能です。
'''
''' <example>
''' <c>SID/Solrivel.Visco.ViscoAddin.Something/Color=#FF0000/Offset=5</c>
''' </example>
''' </remarks>
Friend Class MarkerEventContext
    Protected Const KEY_SID As String = "sid"
    Protected Const KEY_DOC As String = "doc"
    Protected Const KEY_PAGE As String = "page"
    Protected Const KEY_SHAPE As String = "shape"

    ''' <summary>
    ''' StringDictionary keys are case-insensitive and come back lowercase when enumerated, so "SID"
    ''' and "sid" name the same entry.
    ''' </summary>
    Protected mParameters As StringDictionary

    Protected mSolutionID As String
    ''' <summary>
    ''' Used here only by GetDocument to look up documents by index.
    ''' </summary>
    Protected mVisApp As Application

    Protected Friend Sub New(ByVal visApp As Application, ByVal sid As String)

        If visApp Is Nothing Then Throw New ArgumentNullException("visApp")
        If sid Is Nothing Then Throw New ArgumentNullException(KEY_SID)
        mVisApp = visApp
        mSolutionID = sid
        ' The dictionary starts empty, so GetDocument, GetPage and GetShape throw
        ' InvalidOperationException until InitializeParameters or a Set method supplies their
        ' keys.
        mParameters = New StringDictionary
    End Sub

    ''' <summary>
    ''' コンテキスト文字列からコンテキスト パラメータを初期化します。
    ''' </summary>
    ''' <param name="contextString">コンテキスト文字列。</param>
    Protected Friend Overridable Sub InitializeParameters(ByVal contextString As String)
        ' Replaces the whole dictionary, discarding any values set earlier through the Set
        ' methods.
        mParameters = MakeArgmentDictionary(contextString)
    End Sub

    ''' <summary>
    ''' 現在のコンテキスト文字列を返します。
    ''' </summary>
    ''' <returns>コンテキスト文字列。</returns>
    ''' <remarks>
    ''' 返されるコンテキスト文字列は、コンテキスト ID + すべてのコンテキスト パラメータです。
    ''' </remarks>
    Public Overrides Function ToString() As String
        Dim s As String
        Dim str As String = ""

        s = GetValue(KEY_SID)
        If 0 < s.Length Then
            str = String.Format("/{0}={1}", KEY_SID, s)
        End If

        For Each s In mParameters.Keys
            If Not s.Equals(KEY_SID) Then
                ' Each later pair gets a leading space. When the string is parsed again, that
                ' space ends up at the end of the previous value, which MakeArgmentDictionary
                ' trims, so "/sid=X /page=2" round-trips to sid=X and page=2.
                str &= String.Format(" /{0}={1}", s, mParameters.Item(s))
            End If
        Next

        Return str
    End Function

    ''' <summary>
    ''' コンテキスト パラメータから指定されたキー + 値を取得します。
    ''' </summary>
    ''' <param name="paramKey">コンテキスト キー。</param>
    ''' <returns>値。指定されたキー + 値が存在しない場合は空文字 (<c>Empty</c>)。</returns>
    Public Overridable Function GetValue(ByVal paramKey As String) As String
        If paramKey Is Nothing Then Throw New ArgumentNullException("paramKey")

        If mParameters.ContainsKey(paramKey) Then
            Return mParameters.Item(paramKey)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' コンテキストで指定されたシェイプを取得します。
    ''' </summary>
    ''' <returns>図形の参照。</returns>
    Public Overridable Function GetShape() As Shape
        Dim visShape As Shape
        Dim visPage As Page

        ' The doc and page keys are also needed, because the shape name is looked up only on the
        ' page that GetPage resolves.
        If Not mParameters.ContainsKey(KEY_SHAPE) Then
            Throw New InvalidOperationException("コンテキストに必要なパラメータが含まれていません。")
        End If

        visPage = GetPage()
        Try
            ' The value is the shape's NameID as written by SetShape; a name the page does not
            ' have raises a COMException, which is rethrown as InvalidOperationException.
            visShape = visPage.Shapes.Item(mParameters.Item(KEY_SHAPE))
        Catch ex As System.Runtime.InteropServices.COMException
            Throw New InvalidOperationException("コンテキストから図形を取得できませんでした。")
        End Try

        Return visShape
    End Function

    ''' <summary>
    ''' コンテキストで指定された図面ページを取得します。
    ''' </summary>
    ''' <returns>図面ページの参照。</returns>
    Public Overridable Function GetPage() As Page
        Dim visDoc As Document
        Dim visPage As Page
        Dim vint As Integer

        If Not mParameters.ContainsKey(KEY_PAGE) Then
            Throw New InvalidOperationException("コンテキストに必要なパラメータが含まれていません。")
        End If

        visDoc = GetDocument()
        ' Page values are 1-based indices; a non-number, 0, or anything above the current page
        ' count fails, for example "3" on a two-page document.
        If Integer.TryParse(mParameters.Item(KEY_PAGE), vint) AndAlso (1 <= vint And vint <= visDoc.Pages.Count) Then
            visPage = visDoc.Pages.Item(vint)
        Else
            Throw New InvalidOperationException("コンテキストから図面ページを取得できませんでした。")
        End If

        Return visPage
    End Function

    ''' <summary>
    ''' コンテキストで指定された図面を取得します。
    ''' </summary>
    ''' <returns>図面の参照。</returns>
    Public Overridable Function GetDocument() As Document
        Dim visDoc As Document
        Dim vint As Integer

        If Not mParameters.ContainsKey(KEY_DOC) Then
            Throw New InvalidOperationException("コンテキストに必要なパラメータが含まれていません。")
        End If

        ' Applies the same 1-based range check to the application's open documents; the index is
        ' captured by SetDocument, SetPage or SetShape and resolved again here.
        If Integer.TryParse(mParameters.Item(KEY_DOC), vint) AndAlso (1 <= vint And vint <= mVisApp.Documents.Count) Then
            visDoc = mVisApp.Documents.Item(vint)
        Else
            Throw New InvalidOperationException("コンテキストから図面を取得できませんでした。")
        End If

        Return visDoc
    End Function

    ''' <summary>
    ''' コンテキスト パラメータに指定されたキー + 値を設定します。
    ''' </summary>
    ''' <overloads>
    ''' 図形情報、ページ情報、図面情報を元に、キー + 値を設定します。
    ''' </overloads>
    ''' <param name="paramKey">キー。</param>
    Public Overridable Sub SetValue(ByVal paramKey As String, ByVal paramValue As String)
        If paramKey Is Nothing Then Throw New ArgumentNullException("paramKey")
        mParameters.Item(paramKey) = paramValue
    End Sub

    ''' <summary>
    ''' コンテキストに図形情報を設定します。
    ''' </summary>
    ''' <overloads>
    ''' コンテキストに図形情報、もしくはページ情報、図面情報を設定します。
    ''' </overloads>
    ''' <param name="visShape">図形の参照。</param>
    Public Overridable Sub SetShape(ByVal visShape As Shape)
        If visShape Is Nothing Then Throw New ArgumentNullException("visShape")
        mParameters.Item(KEY_DOC) = visShape.Document.Index.ToString
        mParameters.Item(KEY_PAGE) = visShape.ContainingPage.Index.ToString
        mParameters.Item(KEY_SHAPE) = visShape.NameID.ToString
    End Sub

    ''' <summary>
    ''' コンテキストにページ情報を設定します。
    ''' </summary>
    ''' <overloads>
    ''' コンテキストに図形情報、もしくはページ情報、図面情報を設定します。
    ''' </overloads>
    ''' <param name="visPage">図面ページの参照。</param>
    Public Overridable Sub SetPage(ByVal visPage As Page)
        If visPage Is Nothing Then Throw New ArgumentNullException("visPage")
        ' Leaves any shape entry from an earlier SetShape in place.
        mParameters.Item(KEY_DOC) = visPage.Document.Index.ToString
        mParameters.Item(KEY_PAGE) = visPage.Index.ToString
    End Sub

    ''' <summary>
    ''' コンテキストに図面情報を設定します。
    ''' </summary>
    ''' <overloads>
    ''' コンテキストに図形情報、もしくはページ情報、図面情報を設定します。
    ''' </overloads>
    ''' <param name="visDoc">図面の参照。</param>
    Public Overridable Sub SetDocument(ByVal visDoc As Document)
        If visDoc Is Nothing Then Throw New ArgumentNullException("visDoc")
        ' Only the doc entry changes; the page and shape entries stay as they were.
        mParameters.Item(KEY_DOC) = visDoc.Index.ToString
    End Sub

    ''' <summary>
    ''' 処理可能なイベントが通知されるかを判断します。
    ''' </summary>
    ''' <value><c>true</c> の場合、処理可能なイベント。</value>
    Public Overridable ReadOnly Property IsValid() As Boolean
        Get
            ' The comparison is case-sensitive and needs a non-empty solution ID, so a context
            ' built with an empty sid is never valid.
            If Not String.IsNullOrEmpty(mSolutionID) AndAlso
                    mParameters.ContainsKey(KEY_SID) AndAlso mParameters.Item(KEY_SID).Equals(mSolutionID) Then
                ' ソリューション ID が一致する場合 true
                Return True
            Else
                ' それ以外 false
                Return False
            End If
        End Get
    End Property

    Protected Function MakeArgmentDictionary(ByVal strValue As String) As StringDictionary
        Dim args As StringDictionary = New StringDictionary

        If Not String.IsNullOrEmpty(strValue) Then
            Dim s As String
            ' Empty segments, such as the one before a leading '/', and segments without '=' are
            ' skipped; the key is kept as written while the value is trimmed.
            For Each s In strValue.Split("/"c)
                If 0 < s.Length Then
                    Dim pos As Integer = s.IndexOf("=")
                    If 0 <= pos Then
                        Dim key As String = s.Substring(0, pos)
                        Dim kval As String = s.Substring(pos + 1).Trim

                        ' Add throws ArgumentException when a key appears twice in the string,
                        ' ignoring case.
                        args.Add(key, kval)
                    End If
                End If
            Next
        End If

        Return args
    End Function
End Class
