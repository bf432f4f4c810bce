namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 得点時のマークを描く
    /// </summary>
    public class DrawScoreMark : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawScoreMark() : base(DrawingMethodType.DrawScoreMark) { }

        /// <summary>
        /// プロパティ: マーク種別
        /// </summary>
        public PlayMarkId Id { get; set; }

        /// <summary>
        /// プロパティ: 描画座標タイプ
        /// </summary>
        public DrawingPosition Position { get; set; }
    }
}
