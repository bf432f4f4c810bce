Option Explicit On
Option Strict On

Namespace Solrivel.VisioLib
''' <summary>
''' セル名を定義している定数を集約。
''' </summary>
''' <remarks></remarks>
Friend Class CellNames
    ''' <summary>
    ''' シェイプの幅に関するセル名。
    ''' </summary>
    Public Const Width As String = "Width"

    ''' <summary>
    ''' シェイプの高さに関するセル名。
    ''' </summary>
    Public Const Height As String = "Height"

    ''' <summary>
    ''' シェイプの X 軸ピン位置に関するセル名。
    ''' </summary>
    Public Const PinX As String = "PinX"

    ''' <summary>
    ''' シェイプの Y 軸ピン位置に関するセル名。
    ''' </summary>
    Public Const PinY As String = "PinY"


    ''' <summary>
    ''' シェイプの X 軸ローカル ピン位置に関するセル名。
    ''' </summary>
    Public Const LocPinX As String = "LocPinX"

    ''' <summary>
    ''' シェイプの Y 軸ローカル ピン位置に関するセル名。
    ''' </summary>
    Public Const LocPinY As String = "LocPinY"


    ''' <summary>
    ''' シェイプの X 値始点位置に関するセル名。
    ''' </summary>
    Public Const BeginX As String = "BeginX"

    ''' <summary>
    ''' シェイプの Y 値始点位置に関するセル名。
    ''' </summary>
    Public Const BeginY As String = "BeginY"

    ''' <summary>
    ''' シェイプの X 値終点位置に関するセル名。
    ''' </summary>
    Public Const EndX As String = "EndX"

    ''' <summary>
    ''' シェイプの Y 値終点位置に関するセル名。
    ''' </summary>
    Public Const EndY As String = "EndY"

    ''' <summary>
    ''' 線の色に関するセル名。
    ''' </summary>
    Public Const LineColor As String = "LineColor"

    ''' <summary>
    ''' 塗りつぶしの色に関するセル名。
    ''' </summary>
    Public Const FillForegnd As String = "FillForegnd"

    ''' <summary>
    ''' 塗りつぶしのパターンに関するセル名。
    ''' </summary>
    Public Const FillPattern As String = "FillPattern"


    ''' <summary>
    ''' 表示モードに関するセル名。
    ''' </summary>
    Public Const DisplayMode As String = "DisplayMode"

    ''' <summary>
    ''' 無効状態に関するセル名。
    ''' </summary>
    Public Const Disabled As String = "Disabled"

    ''' <summary>
    ''' 非表示状態に関するセル名。
    ''' </summary>
    Public Const Invisible As String = "Invisible"

    ''' <summary>
    ''' チェック状態に関するセル名。
    ''' </summary>
    Public Const Checked As String = "Checked"


    ''' <summary>
    ''' テキストの非表示状態に関するセル名。
    ''' </summary>
    Public Const HideText As String = "HideText"

    ''' <summary>
    ''' テキストのロック状態に関するセル名。
    ''' </summary>
    Public Const LockTextEdit As String = "LockTextEdit"

    ''' <summary>
    ''' グループ参加ロック状態に関するセル名。
    ''' </summary>
    Public Const LockGroup As String = "LockGroup"

    ''' <summary>
    ''' 削除ロック状態に関するセル名。
    ''' </summary>
    Public Const LockDelete As String = "LockDelete"


    ''' <summary>
    ''' シェイプのジオメトリの X 座標に関するセル名。
    ''' </summary>
    Public Const Geometry1X As String = "Geometry1.X"

    ''' <summary>
    ''' ダブル クリック イベント フィルタに関するセル名。
    ''' </summary>
    Public Const EventDblClick As String = "EventDblClick"

    ''' <summary>
    ''' ジオメトリ状態に関するセル名。
    ''' </summary>
    Public Const Geometry1NoShow As String = "Geometry1.NoShow"


    ''' <summary>
    ''' シェイプの始点コネクタがグルーとするために参照するセル名。
    ''' </summary>
    Public Const BegTrigger As String = "BegTrigger"

    ''' <summary>
    ''' シェイプの終点コネクタがグルーとするために参照するセル名。
    ''' </summary>
    Public Const EndTrigger As String = "EndTrigger"

    ''' <summary>
    ''' シェイプの連番を生成するために参照するセル名。
    ''' </summary>
    Public Const ShapeSplit As String = "ShapeSplit"


    ''' <summary>
    ''' シェイプの幅を設定するための数式を引き渡すセル名。
    ''' </summary>
    Public Const TxtWidth As String = "TxtWidth"

    ''' <summary>
    ''' シェイプの高さを設定するための数式を引き渡すセル名。
    ''' </summary>
    Public Const TxtHeight As String = "TxtHeight"

    ''' <summary>
    ''' シェイプの X 軸ピン位置を設定するための数式を引き渡すセル名。
    ''' </summary>
    Public Const TxtPinX As String = "TxtPinX"

    ''' <summary>
    ''' シェイプの Y 軸ピン位置を設定するための数式を引き渡すセル名。
    ''' </summary>
    Public Const TxtPinY As String = "TxtPinY"


    ''' <summary>
    ''' シェイプの X 軸ローカル ピン位置を設定するための数式を引き渡すセル名。
    ''' </summary>
    Public Const TxtLocPinX As String = "TxtLocPinX"

    ''' <summary>
    ''' シェイプの Y 軸ローカル ピン位置を設定するための数式を引き渡すセル名。
    ''' </summary>
    Public Const TxtLocPinY As String = "TxtLocPinY"


    ''' <summary>
    ''' シェイプの回転角度を設定するための数式を引き渡すセル名。
    ''' </summary>
    Public Const TxtAngle As String = "TxtAngle"


    ''' <summary>
    ''' シェイプの印字方向に関するセル名。
    ''' </summary>
    Public Const PrintPageOrientation As String = "PrintPageOrientation"

    ''' <summary>
    ''' シェイプの印字用紙サイズに関するセル名。
    ''' </summary>
    Public Const PaperKind As String = "PaperKind"

    ''' <summary>
    ''' シェイプのスケール比に関するセル名。
    ''' </summary>
    Public Const PageScale As String = "PageScale"

    ''' <summary>
    ''' シェイプの倍率に関するセル名。
    ''' </summary>
    Public Const DrawingScale As String = "DrawingScale"

    ''' <summary>
    ''' シェイプの用紙の幅に関するセル名。
    ''' </summary>
    Public Const PageWidth As String = "PageWidth"

    ''' <summary>
    ''' シェイプの用紙の高さに関するセル名。
    ''' </summary>
    Public Const PageHeight As String = "PageHeight"


    ''' <summary>
    ''' シェイプのページ余白（下）に関するセル名。
    ''' </summary>
    Public Const PageBottomMargin As String = "PageBottomMargin"

    ''' <summary>
    ''' シェイプのページ余白（上）に関するセル名。
    ''' </summary>
    Public Const PageTopMargin As String = "PageTopMargin"

    ''' <summary>
    ''' シェイプのページ余白（左）に関するセル名。
    ''' </summary>
    Public Const PageLeftMargin As String = "PageLeftMargin"

    ''' <summary>
    ''' シェイプのページ余白（右）に関するセル名。
    ''' </summary>
    Public Const PageRightMargin As String = "PageRightMargin"


    ''' <summary>
    ''' シェイプのページ挿入モードに関するセル名。
    ''' </summary>
    Public Const OnPage As String = "OnPage"

    ''' <summary>
    ''' シェイプのページ数（横）に関するセル名。
    ''' </summary>
    Public Const PagesX As String = "PagesX"

    ''' <summary>
    ''' シェイプのページ数（縦）に関するセル名。
    ''' </summary>
    Public Const PagesY As String = "PagesY"


    ''' <summary>
    ''' シェイプのスケール比（横）に関するセル名。
    ''' </summary>
    Public Const ScaleX As String = "ScaleX"

    ''' <summary>
    ''' シェイプのスケール比（縦）に関するセル名。
    ''' </summary>
    Public Const ScaleY As String = "ScaleY"


    ''' <summary>
    ''' シェイプの中心位置（横）に関するセル名。
    ''' </summary>
    Public Const CenterX As String = "CenterX"

    ''' <summary>
    ''' シェイプの中心位置（縦）に関するセル名。
    ''' </summary>
    Public Const CenterY As String = "CenterY"


    ''' <summary>
    ''' レイヤのネームに関するセル名。
    ''' </summary>
    Public Const LayersName As String = "Layers.Name"

    ''' <summary>
    ''' レイヤの可視に関するセル名。
    ''' </summary>
    Public Const LayersVisible As String = "Layers.Visible"

    ''' <summary>
    ''' レイヤの印刷に関するセル名。
    ''' </summary>
    Public Const LayersPrint As String = "Layers.Print"

    ''' <summary>
    ''' レイヤのアクティブに関するセル名。
    ''' </summary>
    Public Const LayersActive As String = "Layers.Active"

    ''' <summary>
    ''' レイヤのロックに関するセル名。
    ''' </summary>
    Public Const LayersLocked As String = "Layers.Locked"

    ''' <summary>
    ''' レイヤのスナップに関するセル名。
    ''' </summary>
    Public Const LayersSnap As String = "Layers.Snap"

    ''' <summary>
    ''' レイヤのグルーに関するセル名。
    ''' </summary>
    Public Const LayersGlue As String = "Layers.Glue"

    ''' <summary>
    ''' レイヤのカラーに関するセル名。
    ''' </summary>
    Public Const LayersColor As String = "Layers.Color"

    ''' <summary>
    ''' レイヤのカラートランスに関するセル名。
    ''' </summary>
    Public Const LayersColorTrans As String = "Layers.ColorTrans"


    ''' <summary>
    ''' シェイプの文字サイズに関するセル名。
    ''' </summary>
    Public Const CharSize As String = "Char.Size"

    ''' <summary>
    ''' シェイプのフォント種類に関するセル名。
    ''' </summary>
    Public Const CharFont As String = "Char.Font"

    ''' <summary>
    ''' シェイプのアジアン フォント種類に関するセル名。
    ''' </summary>
    Public Const CharAsianFont As String = "Char.AsianFont"

    ''' <summary>
    ''' This is a prefix for rows in the User section, and the trailing underscore is part of the
    ''' constant. The Layers.* names above are the only names LayerHelper converts to layer column
    ''' indexes, and it compares them case-insensitively. Changing one of those strings changes what
    ''' its callers must pass.
    ''' </summary>
    Public Const UserSolrivel_ As String = "User.Solrivel_"
End Class
End Namespace
