namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 進塁を示す矢印を描く
    /// </summary>
    public class DrawRunnerAdvance : DrawingMethod
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DrawRunnerAdvance() : base(DrawingMethodType.DrawRunnerAdvance) { }

        /// <summary>
        /// プロパティ: AdvanceType
        /// </summary>
        public AdvanceType AdvType { get; set; }

        /// <summary>
        /// プロパティ: 進塁数
        /// </summary>
        public int AdvNum { get; set; }

        /// <summary>
        /// プロパティ: 進塁理由
        /// </summary>
        public int Because { get; set; }

        /// <summary>
        /// プロパティ: プレイ記録
        /// </summary>
        public PlayRecord PlayRecord { get; set; }

        /// <summary>
        /// プロパティ: 自責点フラグがついた得点か
        /// </summary>
        public bool EarnedRun { get; set; }

        /// <summary>
        /// プロパティ: 打点がつかない得点か
        /// </summary>
        public bool NoDaten { get; set; }

        /// <summary>
        /// プロパティ: 継続フラグ
        /// </summary>
        public bool Continue { get; set; }
    }
}
