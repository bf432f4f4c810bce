using System.Collections.Generic;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// チーム情報
    /// </summary>
    public class Team
    {
        public Team()
        {
            // Every list and stats object starts empty rather than null.
            this.Players = new List<Player>();
            this.Pitchers = new List<Player>();
            this.BattingStats = new TeamBattingStats();
            this.FieldingStats = new TeamFieldingStats();
        }

        /// <summary>
        /// プロパティ: 名前
        /// </summary>
        public string Name { set; get; }

        /// <summary>
        /// プロパティ: 選手
        /// </summary>
        public List<Player> Players { get; set; }

        /// <summary>
        /// プロパティ: 投手
        /// </summary>
        public List<Player> Pitchers { get; set; }

        /// <summary>
        /// プロパティ: 打撃記録
        /// </summary>
        public TeamBattingStats BattingStats { get; set; }

        /// <summary>
        /// プロパティ: 守備記録
        /// </summary>
        public TeamFieldingStats FieldingStats { get; set; }

        /// <summary>
        /// プロパティ: 得点
        /// </summary>
        public int Score
        {
            get
            {
                // The score comes only from the batting stats, so it changes when those stats
                // change.
                return this.BattingStats.Tokuten;
            }
        }

        /// <summary>
        /// クローンを作成する
        /// </summary>
        /// <returns></returns>
        public Team Clone()
        {
            Team t = (Team)MemberwiseClone();
            t.Players = new List<Player>();
            foreach (Player p in Players) t.Players.Add(p.Clone());

            t.Pitchers = new List<Player>();
            foreach (Player p in Pitchers) t.Pitchers.Add(p.Clone());

            t.BattingStats = (TeamBattingStats)this.BattingStats.Clone();
            t.FieldingStats = (TeamFieldingStats)this.FieldingStats.Clone();

            return t;
        }
    }
}
