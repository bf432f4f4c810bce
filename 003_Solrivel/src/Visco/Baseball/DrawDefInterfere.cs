namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 守備妨害を示すマークを描く
    /// </summary>
    public class DrawDefInterfere : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawDefInterfere() : base(DrawingMethodType.DrawDefInterfere) { }

        /// <summary>
        /// プロパティ: プレイ記録
        /// </summary>
        public PlayRecordDefInterfere PlayRecord { get; set; }
    }
}
