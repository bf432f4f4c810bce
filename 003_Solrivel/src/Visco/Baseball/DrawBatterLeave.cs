namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 対象バッターをベースから去らせる描画を行う
    /// </summary>
    public class DrawBatterLeave : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawBatterLeave() : base(DrawingMethodType.DrawBatterLeave) { }
    }
}
