namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 打撃結果を描く
    /// </summary>
    public class DrawBattingResult : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawBattingResult() : base(DrawingMethodType.DrawBattingResult) { }

        /// <summary>
        /// プロパティ: プレイ記録
        /// </summary>
        public PlayRecordKakeen2 PlayRecord { get; set; }
    }
}
