using System.Collections.Generic;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ダブルプレイ成功を示すマークを描く
    /// </summary>
    public class DrawDoublePlay : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawDoublePlay() : base(DrawingMethodType.DrawDoublePlay) { }

        /// <summary>
        /// プロパティ: 打順のリスト
        /// </summary>
        public List<int> BattingOrders { get; set; }
    }
}
