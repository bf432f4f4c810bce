using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>プレイ記録(ゲームセット)を定義するクラスです。</summary>
    public class PlayRecordGameSetInfo : PlayRecord
    {
        /// <summary>勝利チーム種類(Win、Lose、Draw)示す値の種類です。</summary>
        public enum WinningTeamKind
        {
            /// <summary>
            /// Draw is -1 so that 0 and 1 can name the two teams; it is also the default for new
            /// records.
            /// </summary>
            Draw = -1,
            BatFirstTeam = 0,
            FieldFirstTeam = 1,
        }

        #region コンストラクタ
        /// <summary>プレイ記録[ゲームセット]クラスのインスタンスを初期化します。</summary>
        public PlayRecordGameSetInfo()
            : base(PlayRecordType.GameSetInfo)
        {
        }

        /// <summary>プレイ記録[ゲームセット]クラスの継承先のインスタンスを初期化します。</summary>
        public PlayRecordGameSetInfo(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>プレイ記録[ゲームセット]クラスのインスタンスを初期化します。</summary>
        public PlayRecordGameSetInfo(string recordString)
            : this(recordString.Split(','))
        {
            // The split happens before this check, so the array constructor and base parsing run
            // first.
            if (recordString.Length == 0)
                throw new ArgumentException("Specified string is empty.");
        }

        /// <summary>プレイ記録[ゲームセット]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordValues">初期化するときに使用する文字列配列。</param>
        public PlayRecordGameSetInfo(string[] recordValues)
            : base(recordValues)
        {
            this.initialize(recordValues);
        }
        #endregion
        // +-------+---------+-------+-------+-------+-------+-------+
        // | インデックス値 |    0    |   1   |   2   |   3   |   4   |   5   |
        // +-------+---------+-------+-------+-------+-------+-------+
        // |   内容  | プレイ記録 |   ?   | 勝利  | 勝利  | 敗戦  | セーブ |
        // |       | タイプ   |       | チーム | 投手  | 投手  | 有無  |
        // +-------+---------+-------+-------+-------+-------+-------+

        #region フィールド
        /// <summary>現在のゲームセットクラスが持つ勝利チームを表す値を取得、または設定します。</summary>
        public WinningTeamKind WinningTeam = WinningTeamKind.Draw;
        /// <summary>現在のゲームセットクラスが持つ勝利ピッチャーを取得、または設定します。</summary>
        public string WinningPitcher = "";
        /// <summary>現在のゲームセットクラスが持つ敗戦ピッチャーを取得、または設定します。</summary>
        public string LosingPitcher = "";
        /// <summary>現在のゲームセットクラスが持つセーブ有無を取得、または設定します。</summary>
        public bool GotSave;
        #endregion

        #region オーバーライドプロパティ
        /// <summary>現在のプレイ記録が持つタイプのId列挙値を取得、もしくは設定します。</summary>
        public override PlayRecordType Type
        {
            get
            {
                return PlayRecordType.GameSetInfo;
            }
            set
            {
                if (value != PlayRecordType.GameSetInfo)
                    throw new InvalidOperationException("Specified type is invalid.");
            }
        }
        #endregion

        #region メソッド
        /// <summary>現在のゲームセットクラスをレコード文字列に変換します。</summary>
        public override string ToRecordString()
        {
            var valueList = new List<object>();
            valueList.Add(base.ToRecordString());
            // Order here must match the indexes read in initialize: team 2, winner 3, loser 4,
            // save 5.
            valueList.Add((int)this.WinningTeam);
            valueList.Add(this.WinningPitcher);
            valueList.Add(this.LosingPitcher);
            valueList.Add(this.GotSave);

            return string.Join(",", valueList);
        }

        /// <summary>現在のゲームセットクラスを説明する簡易的な文字列を取得します。</summary>
        public override string GetShortDescription()
        {
            return "ゲームセット";
        }

        /// <summary>
        /// All four fields are required; a short record throws, and pitcher names containing a
        /// comma would shift every later field.
        /// </summary>
        private void initialize(string[] recordValues)
        {
            this.WinningTeam  = (WinningTeamKind)int.Parse(recordValues[2]);
            this.WinningPitcher  = recordValues[3];
            this.LosingPitcher  = recordValues[4];
            // bool.Parse accepts the "True"/"False" text that string.Join produces from GotSave.
            this.GotSave  = bool.Parse(recordValues[5]);
        }
        #endregion
    }
}
