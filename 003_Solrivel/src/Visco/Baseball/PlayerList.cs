using System;
using System.Collections.Generic;
using System.Linq;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// プレイヤーリスト
    /// </summary>
    public class PlayerList
    {
        /// <summary>
        /// 定数: 選手リストの総数
        /// </summary>
        private const int NUM_OF_PLAYERS = 10;

        /// <summary>
        /// 現在の選手リスト
        /// </summary>
        private Player[] _currentPlayers;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PlayerList()
        {
            // Ten slots, nine batting orders plus one extra; every slot is filled so lookups never
            // meet null.
            _currentPlayers = new Player[NUM_OF_PLAYERS];
            for (int i = 0; i < NUM_OF_PLAYERS; i++)
            {
                _currentPlayers[i] = new Player();
            }
        }

        /// <summary>
        /// プロパティ: 選手インスタンスを取得する
        /// </summary>
        public Player[] Player
        {
            get { return _currentPlayers; }
        }

        /// <summary>
        /// ポジションから選手を取得する
        /// </summary>
        /// <param name="position"></param>
        /// <returns></returns>
        public Player GetPlayerFromPosition(int position)
        {
            for (int i = 0; i < NUM_OF_PLAYERS; i++)
            {
                // The first match in slot order wins if a position is repeated.
                if ((int)_currentPlayers[i].Position == position)
                {
                    return _currentPlayers[i];
                }
            }
            // A missing position yields a new dummy player, not null, so callers can still record
            // outs against it.
            return PlayerHelper.CreateDummyPlayer((PlayerPosition)position);
        }

        public Player GetPlayerByOrder(int order)
        {
            // Order 0 or less gives null; orders above 10 throw IndexOutOfRangeException.
            if (order <= 0)
            {
                // ネクストバッター不在などの場合がある
                return null;
            }
            return _currentPlayers[order - 1];
        }

        /// <summary>
        /// ピッチャーを取得する
        /// </summary>
        /// <returns></returns>
        public Player GetPitcher()
        {
            return GetPlayerFromPosition((int)PlayerPosition.Pitcher);
        }

        /// <summary>
        /// キャッチャーを取得する
        /// </summary>
        /// <returns></returns>
        public Player GetCatcher()
        {
            return GetPlayerFromPosition((int)PlayerPosition.Catcher);
        }

        /// <summary>
        /// 打順から、指定した数だけ戻した選手情報を取得する
        /// </summary>
        /// <param name="order"></param>
        /// <param name="prevCount"></param>
        /// <returns></returns>
        public Player GetPreviousPlayer(int order, int prevCount)
        {
            int bo = PlayerHelper.GetPreviousOrder(order, prevCount);
            return GetPlayerByOrder(bo);

        }

        /// <summary>
        /// ポジションが重複しているかを調べる
        /// </summary>
        /// <returns></returns>
        public bool HasRepeatPositon()
        {
            HashSet<PlayerPosition> pos = new HashSet<PlayerPosition>();
            for (int i = 0; i < NUM_OF_PLAYERS; i++)
            {
                // Undefined counts as a position too, so two empty slots already report a repeat.
                if (pos.Contains(_currentPlayers[i].Position))
                {
                    return true;
                }
                pos.Add(_currentPlayers[i].Position);
            }
            return false;
        }

        /// <summary>
        /// クローンする
        /// </summary>
        /// <returns></returns>
        public PlayerList Clone()
        {
            PlayerList clone = new PlayerList();
            for (int i = 0; i < NUM_OF_PLAYERS; i++)
            {
                clone.Player[i] = this.Player[i].Clone();
            }
            return clone;
        }

        /// <summary>
        /// 比較メソッド
        /// </summary>
        /// <param name="pl"></param>
        /// <returns></returns>
        public bool Equals(PlayerList pl)
        {
            for (int i = 0; i < NUM_OF_PLAYERS; i++)
            {
                if (!this.Player[i].Equals(pl.Player[i])) return false;
            }
            return true;
        }
    }
}
