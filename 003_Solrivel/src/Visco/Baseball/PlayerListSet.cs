using System.Collections.Generic;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// スタメンリスト群
    /// </summary>
    public class PlayerListSet
    {
        /// <summary>
        /// 現在の選手リスト
        /// </summary>
        private PlayerList _currentList;

        /// <summary>
        /// 出場した全選手リスト
        /// </summary>
        private List<Player> _allPlayers;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PlayerListSet()
        {
            _currentList = new PlayerList();
            _allPlayers = new List<Player>();
        }

        /// <summary>
        /// 現在の選手リスト
        /// </summary>
        public PlayerList Current
        {
            set { _currentList = value; }
            get { return _currentList; }
        }

        /// <summary>
        /// 出場した全選手リスト
        /// </summary>
        public List<Player> AllPlayers
        {
            set { _allPlayers = value; }
            get { return _allPlayers; }
        }

        /// <summary>
        /// メンバー交代を行う
        /// </summary>
        /// <param name="changingMember"></param>
        /// <returns>交代後のメンバー</returns>
        public Player MemberChange(ChangingMember changingMember, bool forceShowPreviousPosition = false)
        {
            // ToPlayer subtracts 10 from orders above 10, so a pinch entry given as 13 replaces
            // batting slot 3 (index 2).
            Player member = changingMember.ToPlayer();
            Player oldMember = this.Current.Player[member.Order - 1];

            // A matching name means the same player changing position, not a new player; the
            // lineup slot stays as it is, and AllPlayers gains the player only when an undefined
            // position becomes a real one.
            if (oldMember.Name == changingMember.Name)
            {
                // 守備位置の変更なら、リストには追加しない
                if (oldMember.Position != changingMember.Position)
                {
                    // 指名打者の場合、無条件で一つ前のポジションに追加
                    if (oldMember.Position == PlayerPosition.DesignatedHitter)
                    {
                        // A designated hitter's old position is always kept, even with no games
                        // played, so the DH shows in the position log.
                        oldMember.PreviousPositions.Add(oldMember.Position);
                    }
                    // 試合出場がある場合は、前の守備位置に追加　または強制で表示する
                    else if (oldMember.FieldingStats.Siai != 0 || forceShowPreviousPosition)
                    {
                        oldMember.PreviousPositions.Add(oldMember.Position);
                    }
                    if (oldMember.Position == PlayerPosition.Undefined && !this.AllPlayers.Contains(oldMember))
                    {
                        this.AllPlayers.Add(oldMember);
                    }
                    // The player object in the lineup is updated in place, so every reference to
                    // it sees the new position.
                    oldMember.Position = changingMember.Position;
                }
                return oldMember;
            }
            else
            {
                // 交代成立時のポジションが0の場合は、後からポジションを変更する可能性があるので無視する
                if (member.Position != PlayerPosition.Undefined)
                {
                    // A player entered with an Undefined position is left out of AllPlayers but
                    // still takes the lineup slot.
                    this.AllPlayers.Add(member);
                }
                this.Current.Player[member.Order - 1] = member;
                return member;
            }
        }

        /// <summary>
        /// 登板した投手リストを取得する
        /// </summary>
        /// <returns></returns>
        public List<Player> GetPitchers()
        {
            List<Player> pitchers = new List<Player>();
            foreach (Player p in this.AllPlayers)
            {
                if (p.HasBeenPitcher)
                {
                    // A pitcher with no pitching stats is listed only if no pitcher has been added
                    // yet, so the first pitcher always appears.
                    if (p.PitchingStats.HasStats() || pitchers.Count == 0)
                    {
                        pitchers.Add(p);
                    }
                }
            }
            return pitchers;

        }

        /// <summary>
        /// クローンを作成する
        /// </summary>
        /// <returns></returns>
        public PlayerListSet Clone()
        {
            PlayerListSet cloned = (PlayerListSet)MemberwiseClone();
            // The lineup and every played player are deep-cloned so edits on the copy never reach
            // this set.
            cloned.Current = this.Current.Clone();
            cloned.AllPlayers = new List<Player>();
            foreach (Player p in this.AllPlayers)
            {
                cloned.AllPlayers.Add(p.Clone());
            }
            int slot = 0;
            foreach (Player p in this.Current.Player)
            {
                int idx = this.AllPlayers.FindIndex(x => ReferenceEquals(x, p));
                if (idx >= 0)
                {
                    cloned.Current.Player[slot] = cloned.AllPlayers[idx];
                }
                slot++;
            }
            return cloned;
        }
    }
}
