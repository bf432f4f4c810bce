namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ランナーの走塁死を示すマークを描く
    /// </summary>
    public class DrawRunnerOut : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawRunnerOut() : base(DrawingMethodType.DrawRunnerOut) { }

        /// <summary>
        /// プロパティ: 走塁死記録
        /// </summary>
        public PlayRecordOut PlayRecord { get; set; }
    }
}
