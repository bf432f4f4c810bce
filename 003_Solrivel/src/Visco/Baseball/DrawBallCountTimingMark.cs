namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ボールカウントの位置にタイミングマークを描画する
    /// </summary>
    public class DrawBallCountTimingMark : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawBallCountTimingMark() : base(DrawingMethodType.DrawBallCountTimingMark) { }

        /// <summary>
        /// プロパティ: 描画フェーズ
        /// </summary>
        public OccasionCase Timing { get; set; }
    }
}
