namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 選手交代を示すマークを描く
    /// </summary>
    public class DrawMemberChange : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawMemberChange() : base(DrawingMethodType.DrawMemberChange) { }

        /// <summary>
        /// プロパティ: プレイ記録
        /// </summary>
        public PlayRecordMemberChange PlayRecord { get; set; }
    }
}
