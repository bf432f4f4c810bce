using System;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// スタメンリスト群
    /// </summary>
    public class PlayerLists
    {
        /// <summary>
        /// 選手リスト
        /// </summary>
        private PlayerList[] _lists;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PlayerLists()
        {
            // Index 0 and 1 are the two teams; every team-indexed accessor here assumes exactly
            // two slots.
            _lists = new PlayerList[2];
            for (int t = 0; t < 2; t++)
            {
                _lists[t] = new PlayerList();
            }
        }

        /// <summary>
        /// スタメンリスト
        /// </summary>
        /// <param name="teamCnt"></param>
        /// <returns></returns>
        public PlayerList this[int teamCnt]
        {
            set { _lists[teamCnt] = value; }
            get { return _lists[teamCnt]; }
        }

        /// <summary>
        /// スタメンメンバーを持っているか
        /// </summary>
        public bool HasStartingMember
        {
            // Only the first player of team 0 is checked, so an empty name there means no starting
            // lineup, whatever team 1 holds.
            get { return !string.IsNullOrEmpty(this[0].Player[0].Name); }
        }

        /// <summary>
        /// 比較
        /// </summary>
        /// <param name="lists"></param>
        /// <returns></returns>
        public bool Equals(PlayerLists lists)
        {
            for (int t = 0; t < 2; t++)
            {
                // Compares per team through PlayerList.Equals, which looks only at order, number,
                // name and position, not stats.
                if (!_lists[t].Equals(lists[t]))
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// クローンを作成する
        /// </summary>
        /// <returns></returns>
        public PlayerLists Clone()
        {
            PlayerLists cloned = (PlayerLists)MemberwiseClone();
            // MemberwiseClone shares the array reference, so a fresh array is needed before
            // filling it, or the clone would overwrite the source's lists.
            cloned._lists = new PlayerList[2];
            for (int t = 0; t < 2; t++)
            {
                cloned[t] = this[t].Clone();
            }
            return cloned;
        }
    }
}
