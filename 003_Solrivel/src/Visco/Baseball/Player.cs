using System;
using System.Collections.Generic;
using System.Linq;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 選手
    /// </summary>
    public class Player : PlayerBase
    {
        /// <summary>
        /// 内部的に使用するオーダー
        /// </summary>
        public int ShapeOrder;

        /// <summary>
        /// 守備位置
        /// </summary>
        public List<PlayerPosition> PreviousPositions = new List<PlayerPosition>();

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public Player()
        {
            this.BattingStats = new BattingStats();
            this.FieldingStats = new FieldingStats();
            this.PitchingStats = new PitchingStats();
        }

        /// <summary>
        /// プロパティ: 打撃記録
        /// </summary>
        public BattingStats BattingStats { get; set; }

        /// <summary>
        /// プロパティ: 守備記録
        /// </summary>
        public FieldingStats FieldingStats { get; set; }

        /// <summary>
        /// プロパティ: 投手記録
        /// </summary>
        public PitchingStats PitchingStats { get; set; }

        /// <summary>
        /// プロパティ: ダミー選手であるか
        /// </summary>
        public bool IsDummy { get; set; }

        /// <summary>
        /// プロパティ: 選手交代タイプ
        /// </summary>
        public MemberChangeMode MemberType { get; set; }

        /// <summary>
        /// プロパティ: スリーアウトチェンジの機会があるときの降板か
        /// </summary>
        public bool IsMemberChangedPitcherInStillThreeOutChance { get; set; }

        /// <summary>
        /// プロパティ: 一度でも投手だったか
        /// </summary>
        public bool HasBeenPitcher
        {
            get
            {
                // Counts both the current position and any earlier position, so a pitcher moved to
                // the field still counts.
                if (this.Position == PlayerPosition.Pitcher)
                {
                    return true;
                }
                foreach (PlayerPosition pos in this.PreviousPositions)
                {
                    if (pos == PlayerPosition.Pitcher)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        /// <summary>
        /// クローンを作成する
        /// </summary>
        /// <returns></returns>
        public Player Clone()
        {
            Player p;
            p = (Player)MemberwiseClone();

            // The stats objects are cloned, and the position history is copied, so changes to the
            // clone never affect the source player.
            p.BattingStats = (BattingStats)this.BattingStats.Clone();
            p.FieldingStats = (FieldingStats)this.FieldingStats.Clone();
            p.PitchingStats = (PitchingStats)this.PitchingStats.Clone();

            List<PlayerPosition> copiedList
                = new List<PlayerPosition>(this.PreviousPositions);
            p.PreviousPositions = copiedList;
            return p;
        }

        /// <summary>
        /// 比較メソッド
        /// </summary>
        /// <param name="p"></param>
        /// <returns></returns>
        public bool Equals(Player p)
        {
            // Stats, history and member type are ignored; two players match on order, number, name
            // and position alone.
            if (!this.Order.Equals(p.Order)) return false;
            if (!this.Number.Equals(p.Number)) return false;
            if (!this.Name.Equals(p.Name)) return false;
            if (!this.Position.Equals(p.Position)) return false;
            return true;
        }

        /// <summary>
        /// プロパティ: 打順文字列
        /// </summary>
        public string OrderText { get; set; }

        /// <summary>
        /// プロパティ: 記録上の最初の守備位置
        /// </summary>
        public PlayerPosition FirstPostion
        {
            get
            {
                // The first recorded earlier position is the starting one; with no history the
                // current position is the first.
                if (this.PreviousPositions.Count > 0)
                {
                    return this.PreviousPositions[0];
                }
                else
                {
                    return this.Position;
                }
            }
        }

        /// <summary>
        /// 守備位置ログ文字列
        /// </summary>
        /// <returns></returns>
        public string PositionLogString()
        {
            List<string> s = new List<string>();
            string memberTypeString = PlayerHelper.GetMemberTypeString(this);
            
            // 試合出場が1の場合、または交代選手でない場合に守備位置を表示する
            if (this.FieldingStats.Siai == 1 || this.MemberType == MemberChangeMode.StartingMember)
            {
                foreach (PlayerPosition p in this.PreviousPositions)
                {
                    // Undefined positions give null and are skipped, so they leave no empty item
                    // between the separators.
                    s.AddIfNotNull(PlayerHelper.PositionToString(p));
                }
                s.AddIfNotNull(PlayerHelper.PositionToString(this.Position));
            }

            return memberTypeString
                + String.Join("・", s);
        }
    }
}
