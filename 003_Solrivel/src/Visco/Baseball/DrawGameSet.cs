namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ゲームセットを描く
    /// </summary>
    public class DrawGameSet : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawGameSet() : base(DrawingMethodType.DrawGameSet) { }
    }
}
