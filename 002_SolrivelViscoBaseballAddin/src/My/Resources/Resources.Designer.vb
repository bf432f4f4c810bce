Imports System

Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Solrivel.Visco.BaseballAddin.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property line() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("line", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property msterRibbon() As String
            Get
                Return ResourceManager.GetString("msterRibbon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_FilesTotal() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_FilesTotal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_Game() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_Game", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_GameSet() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_GameSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_GameSetting() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_GameSetting", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_Help() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_HelpGroup() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_HelpGroup", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_InningClear() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_InningClear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_InningRevision() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_InningRevision", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_InputGameInfo() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_InputGameInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_InputPlayer() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_InputPlayer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_MainGroup() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_MainGroup", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_OutputData() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_OutputData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_PlayBall() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_PlayBall", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_ScoringGuide() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_ScoringGuide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_Setting() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_Setting", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_TieBreak() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_TieBreak", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_Total() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_Total", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_Totaling() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_Totaling", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  ローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property RibbonLabel_VersionInfo() As String
            Get
                Return ResourceManager.GetString("RibbonLabel_VersionInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property runner_state_000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("runner_state_000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property runner_state_001() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("runner_state_001", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property runner_state_010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("runner_state_010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property runner_state_011() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("runner_state_011", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property runner_state_100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("runner_state_100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property runner_state_101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("runner_state_101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property runner_state_110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("runner_state_110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property runner_state_111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("runner_state_111", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Visco() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Visco", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Visco_mini() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Visco_mini", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Visco1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Visco1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property ViscoBB3_Title() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ViscoBB3_Title", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 構え() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("構え", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
