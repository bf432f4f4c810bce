namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ボールカウントを描画する
    /// </summary>
    public class DrawBallCount : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawBallCount() : base(DrawingMethodType.DrawBallCount) { }

        /// <summary>
        /// プロパティ: プレイ記録種別
        /// </summary>
        public PlayRecordType PlayRecordType { get; set; }

        /// <summary>
        /// プロパティ: ストライク数
        /// </summary>
        public int? Strike { get; set; }

        /// <summary>
        /// プロパティ: ボール数
        /// </summary>
        public int? Ball { get; set; }
    }
}
