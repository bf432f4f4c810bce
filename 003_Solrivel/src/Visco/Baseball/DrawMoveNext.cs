namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 次の打者へ描画を移動させる
    /// </summary>
    public class DrawMoveNext : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawMoveNext() : base(DrawingMethodType.DrawMoveNext) { }
    }
}
