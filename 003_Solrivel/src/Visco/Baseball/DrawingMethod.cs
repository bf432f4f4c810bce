using System;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 描画方法クラス
    /// </summary>
    public class DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="type"></param>
        public DrawingMethod(DrawingMethodType type)
        {
            // Only Type is set here; BattingOrder stays at its default of 0 until the caller
            // assigns it.
            Type = type;
        }

        /// <summary>
        /// 描画方法の種類
        /// </summary>
        public DrawingMethodType Type { get; set; }

        /// <summary>
        /// 何打席目のメソッドか
        /// </summary>
        public int BattingOrder { get; set; }
    }
}
