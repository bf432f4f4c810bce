namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ボールカウントの位置にファウルエラーを描画する
    /// </summary>
    public class DrawBallCountFoulError : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawBallCountFoulError() : base(DrawingMethodType.DrawBallCountFoulError) { }
        
        /// <summary>
        /// プロパティ: プレイ記録
        /// </summary>
        public PlayRecordKakeen2 PlayRecord { get; set; }
    }
}
