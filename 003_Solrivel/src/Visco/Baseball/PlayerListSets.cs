namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// スタメンリストのセットを複数持つリスト群
    /// </summary>
    public class PlayerListSets
    {
        /// <summary>
        /// スタメンリストのセット
        /// </summary>
        private PlayerListSet[] _listSets;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PlayerListSets()
        {
            // One set per team, index 0 and 1, matching PlayerLists.
            _listSets = new PlayerListSet[2];
            for (int t = 0; t < 2; t++)
            {
                _listSets[t] = new PlayerListSet();
            }
        }

        /// <summary>
        /// スタメンリストのセット
        /// </summary>
        /// <param name="teamCnt"></param>
        /// <returns></returns>
        public PlayerListSet this[int teamCnt]
        {
            set { _listSets[teamCnt] = value; }
            get { return _listSets[teamCnt]; }
        }

        /// <summary>
        /// スタメンメンバーを持っているか
        /// </summary>
        public bool HasStartingMember
        {
            // Looks only at team 0's current first player; an empty name means no lineup has been
            // entered.
            get { return !string.IsNullOrEmpty(this[0].Current.Player[0].Name); }
        }

        /// <summary>
        /// 現在のスタメンリストで選手リスト群を作成する
        /// </summary>
        /// <returns></returns>
        public PlayerLists ToPlayerLists()
        {
            PlayerLists lists = new PlayerLists();
            for (int t = 0; t < 2; t++)
            {
                // The current lists are shared, not cloned, so changes through the returned
                // PlayerLists reach this set.
                lists[t] = this[t].Current;
            }
            return lists;
        }

        /// <summary>
        /// クローンを作成する
        /// </summary>
        /// <returns></returns>
        public PlayerListSets Clone()
        {
            PlayerListSets cloned = (PlayerListSets)MemberwiseClone();
            // A fresh array is required because MemberwiseClone would leave both objects sharing
            // the same set array.
            cloned._listSets = new PlayerListSet[2];
            for (int t = 0; t < 2; t++)
            {
                cloned[t] = this[t].Clone();
            }
            return cloned;
        }
    }
}
