namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// チームごとの得点
    /// </summary>
    public class Scores
    {
        /// <summary>
        /// 得点
        /// </summary>
        private int[] _scores;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public Scores()
        {
            // Two entries, one per team index; both start at zero.
            _scores = new int[2];
        }

        /// <summary>
        /// 得点
        /// </summary>
        /// <param name="teamCnt"></param>
        /// <returns></returns>
        public int this[int teamCnt]
        {
            set { _scores[teamCnt] = value; }
            get { return _scores[teamCnt]; }
        }

        /// <summary>
        /// クローンを作成する
        /// </summary>
        /// <returns></returns>
        public Scores Clone()
        {
            Scores cloned = (Scores)MemberwiseClone();
            // The array must be copied, or the clone and the source would share and change the
            // same scores.
            cloned._scores = (int[])_scores.Clone();
            return cloned;
        }
    }
}
