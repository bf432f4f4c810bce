namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ランナーの進塁を描画する
    /// </summary>
    public class DrawRunawayResult : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawRunawayResult() : base(DrawingMethodType.DrawRunawayResult) { }

        /// <summary>
        /// プロパティ: プレイ記録
        /// </summary>
        public PlayRecordRunaway PlayRecord { get; set; }
    }
}
