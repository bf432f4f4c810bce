using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// プレイヤーヘルパー
    /// </summary>
    public class PlayerHelper
    {
        /// <summary>
        /// ダミープレイヤーを作成する
        /// </summary>
        /// <remarks>アウトカウントを登録するために用いる。</remarks>
        /// <returns></returns>
        public static Player CreateDummyPlayer(PlayerPosition position)
        {
            Player p = new Player();
            p.Position = position;
            p.IsDummy = true;

            return p;
        }

        /// <summary>
        /// 現在のオーダーから、指定された数だけ数を戻した打順の数を取得する
        /// </summary>
        /// <param name="order">現在の打順</param>
        /// <param name="prevCount">戻す数</param>
        /// <returns>戻した打順の数</returns>
        public static int GetPreviousOrder(int order, int prevCount)
        {
            order -= prevCount;
            // Wraps once within 1-9. Example: order 2 back 3 gives 8. A prevCount above 9 can
            // still give a value below 1.
            if (order < 1)
            {
                order += 9;
            }
            return order;
        }

        /// <summary>
        /// ドットレコードのFlowプロパティからFieldPlayerの配列を生成する
        /// </summary>
        /// <param name="flow"></param>
        /// <returns></returns>
        public static FieldPlayer[] FlowToFieldPlayers(List<int> flow)
        {
            FieldPlayer[] fps = new FieldPlayer[flow.Count];
            for (int ctr = 0; ctr < flow.Count; ctr++)
            {
                // Each int is cast straight to FieldPlayer with no range check.
                fps[ctr] = (FieldPlayer)flow[ctr];
            }
            return fps;
        }

        /// <summary>
        /// ポジションを文字列に変換する
        /// </summary>
        /// <param name="pos"></param>
        /// <returns></returns>
        public static string PositionToString(PlayerPosition pos)
        {
            if (pos == PlayerPosition.Undefined)
            {
                return null;
            }
            else if (pos == PlayerPosition.DesignatedHitter)
            {
                return "DH";
            }
            else
            {
                // Other positions print as their numeric enum value.
                return Convert.ToInt32(pos).ToString();
            }
        }

        /// <summary>
        /// 選手交代の種類から文字列を生成する
        /// </summary>
        /// <param name="player"></param>
        /// <returns></returns>
        public static string GetMemberTypeString(Player player)
        {
            switch (player.MemberType)
            {
                case MemberChangeMode.PinchHitter:
                    return "PH";
                case MemberChangeMode.PinchRunner:
                    return "PR";
                default:
                    return null;
            }
        }

        /// <summary>
        /// 打者の総合記録文字列を取得する
        /// </summary>
        /// <param name="player"></param>
        /// <returns></returns>
        public static string GetBatterTotalString(Player player)
        {
            StringBuilder sb = new StringBuilder();
            char separator = ',';
            sb.Append(player.Name);
            sb.Append(separator).Append(player.Number);
            // Format: name,number;batting;fielding. A comma inside the name or number would break
            // the read side.
            sb.Append(';').Append(player.BattingStats.ToString());
            sb.Append(';').Append(player.FieldingStats.ToString());
            return sb.ToString();
        }

        /// <summary>
        /// 打者の総合記録文字列から値を読み込む
        /// </summary>
        /// <param name="player"></param>
        /// <param name="str"></param>
        public static void SetBatterTotalString(Player player, string str)
        {
            string[] strs = str.Split(';');
            string[] separateToString = null;
            char separator = ',';

            // Assumes at least three ';' parts and a comma in the first; otherwise it throws
            // IndexOutOfRangeException.
            separateToString = strs[0].Split(separator);
            player.Name = separateToString[0];
            player.Number = separateToString[1];

            player.BattingStats.FromString(strs[1]);
            player.FieldingStats.FromString(strs[2]);
        }

        /// <summary>
        /// 投手の総合記録文字列を取得する
        /// </summary>
        /// <param name="player"></param>
        /// <returns></returns>
        public static string GetPitcherTotalString(Player player)
        {
            StringBuilder sb = new StringBuilder();
            char separator = ',';
            sb.Append(player.Name);
            sb.Append(separator).Append(player.Number);
            sb.Append(';').Append(player.PitchingStats.ToString());
            return sb.ToString();
        }

        /// <summary>
        /// 投手の総合記録文字列から値を読み込む
        /// </summary>
        /// <param name="player"></param>
        /// <param name="str"></param>
        public static void SetPitcherTotalString(Player player, string str)
        {
            string[] strs = str.Split(';');
            string[] separateToString = null;
            char separator = ',';

            // Needs a ';' part and a comma, in the format written by GetPitcherTotalString.
            separateToString = strs[0].Split(separator);
            player.Name = separateToString[0];
            player.Number = separateToString[1];

            player.PitchingStats.FromString(strs[1]);
        }
    }
}
