using System.Collections.Generic;
using System.Linq;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 変更されるメンバー
    /// </summary>
    public class ChangingMember : PlayerBase
    {
        /// <summary>
        /// 交代メンバーの選手交代種別
        /// </summary>
        public MemberChangeMode MemberType { get; set; }

        /// <summary>
        /// プレイヤーに変換する
        /// </summary>
        /// <remarks>
        /// 代打または代走の場合は、打順の差し引きを行い、
        /// スタメンリストの該当打順の要素と差し替わるようにする
        /// </remarks>
        /// <returns></returns>
        public Player ToPlayer()
        {
            Player p = new Player()
            {
                Order = this.Order,
                Number = this.Number,
                Name = this.Name,
                Position = this.Position,
                MemberType = this.MemberType
            };
            // Orders 11-19 are the raised form used for pinch entries; Example: 15 becomes batting
            // slot 5. An order of exactly 10 is left as is.
            if (p.Order > 10)
            {
                p.Order -= 10;
            }
            return p;
        }

        /// <summary>
        /// プレイヤーのリストに変換する
        /// </summary>
        /// <param name="members"></param>
        /// <returns></returns>
        public static List<Player> ToPlayers(List<ChangingMember> members)
        {
            List<Player> players = new List<Player>();
            foreach (ChangingMember member in members)
            {
                players.Add(member.ToPlayer());
            }
            return players;
        }

        /// <summary>
        /// Playerから生成する
        /// </summary>
        /// <remarks>
        /// ViewModelでバインドしたい場合に、代打がスタメンリストで既に
        /// オーダー交代されている場合でも、10ずれたままにしておいた状態で代入したいため</remarks>
        /// <param name="p"></param>
        /// <returns></returns>
        public static ChangingMember FromPlayer(Player p)
        {
            ChangingMember m = new ChangingMember();
            // The order is copied without subtracting 10, so a raised pinch order stays raised for
            // binding.
            m.Order = p.Order;
            m.Number = p.Number;
            m.Name = p.Name;
            m.Position = p.Position;
            m.MemberType = p.MemberType;
            return m;
        }
    }
}
