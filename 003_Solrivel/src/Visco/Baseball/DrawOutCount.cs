namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// アウトカウントを描画する
    /// </summary>
    public class DrawOutCount : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawOutCount() : base(DrawingMethodType.DrawOutCount) { }

        /// <summary>
        /// プロパティ: アウトカウント数
        /// </summary>
        public int OutCount { get; set; }
    }
}
