namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ボールカウントなど
    /// </summary>
    public class BallCounts
    {
        /// <summary>
        /// プロパティ: ボール先行で2ボール以上か
        /// </summary>
        /// <returns></returns>
        public bool IsInPitcherInTheHole
        {
            get
            {
                // Example: 2-1 and 3-2 are true; 2-2 and 1-0 are false.
                return this.Ball >= 2 && this.Ball > this.Strike;
            }
        }

        /// <summary>
        /// プロパティ: ボールカウント
        /// </summary>
        public int Ball { get; set; }

        /// <summary>
        /// プロパティ: ストライクカウント
        /// </summary>
        public int Strike { get; set; }

        /// <summary>
        /// プロパティ: アウトカウント
        /// </summary>
        public int Out { get; set; }

        /// <summary>
        /// プロパティ: 何かカウントが積み上がっているか
        /// </summary>
        public bool HasCount
        {
            get
            {
                // Outs count too, so a fresh at-bat with one out still reports a count.
                return Ball + Strike + Out > 0;
            }
        }

        /// <summary>
        /// クローンする
        /// </summary>
        /// <returns></returns>
        public BallCounts Clone()
        {
            return (BallCounts)MemberwiseClone();
        }
    }
}
