using System.Collections.Generic;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// Per-pitcher and per-runner state used when working out earned runs; the arrays are indexed
    /// by batting order 1-9.
    /// </summary>
    public class EarnedRunContext
    {
        /// <summary>
        /// 打順ごとのタイブレークランナーフラグ
        /// </summary>
        private bool[] _isTieBreakRunner;

        /// <summary>
        /// 打順ごとのスリーアウトチェンジ機会フラグ
        /// </summary>
        private bool[] _hasOutChance;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public EarnedRunContext()
        {
            this.EarnedPitchers = new List<Player>();
            this._isTieBreakRunner = new bool[9];
            this._hasOutChance = new bool[9];
        }

        /// <summary>
        /// プロパティ: 自責点投手リスト
        /// </summary>
        public List<Player> EarnedPitchers { get; set; }

        /// <summary>
        /// プロパティ: スリーアウトチェンジの機会がある投手
        /// </summary>
        public Player PitcherInTheHole { get; set; }
        
        /// <summary>
        /// プロパティ: スリーアウトチェンジの機会の数
        /// </summary>
        public int NumOfOutChance { get; set; }
        
        /// <summary>
        /// プロパティ: ファウルフライ落球時のフラグ
        /// </summary>
        public bool FoulErrorFlag { get; set; }

        /// <summary>
        /// 打順に該当するランナーの第三アウトチェンジ機会を取得する
        /// </summary>
        /// <param name="order"></param>
        /// <returns></returns>
        public bool HasRunnerOutChance(int order)
        {
            // Order is 1-based; 0 throws IndexOutOfRangeException.
            return this._hasOutChance[order - 1];
        }

        /// <summary>
        /// 打順に該当するランナーの第三アウトチェンジ機会を指定する
        /// </summary>
        /// <param name="order"></param>
        /// <param name="value"></param>
        public void SetRunnerOutChance(int order, bool value)
        {
            this._hasOutChance[order - 1] = value;
        }

        /// <summary>
        /// 打順に該当するランナーがタイブレークランナーであるか
        /// </summary>
        /// <param name="order"></param>
        /// <returns></returns>
        public bool IsTieBreakRunner(int order)
        {
            return this._isTieBreakRunner[order - 1];
        }

        /// <summary>
        /// 打順に該当するランナーがタイブレークランナーであるかを指定する
        /// </summary>
        /// <param name="order"></param>
        /// <param name="value"></param>
        public void SetTieBreakRunner(int order, bool value)
        {
            this._isTieBreakRunner[order -1] = value;
        }

        /// <summary>
        /// クローンする
        /// </summary>
        /// <returns></returns>
        public EarnedRunContext Clone()
        {
            EarnedRunContext cloned = (EarnedRunContext)MemberwiseClone();
            // The arrays and pitcher list are copied so snapshots never share flags or players.
            cloned._isTieBreakRunner = (bool[])this._isTieBreakRunner.Clone();
            cloned._hasOutChance = (bool[])this._hasOutChance.Clone();
            cloned.EarnedPitchers = new List<Player>();
            foreach (Player p in this.EarnedPitchers)
            {
                cloned.EarnedPitchers.Add(p.Clone());
            }
            // PitcherInTheHole may be null, and is then left null in the clone.
            if (this.PitcherInTheHole != null)
            {
                cloned.PitcherInTheHole = this.PitcherInTheHole.Clone();
            }
            return cloned;
        }
    }
}
