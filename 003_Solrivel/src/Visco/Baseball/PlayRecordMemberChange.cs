using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>プレイ記録(選手交代)を定義するクラスです。</summary>
    public class PlayRecordMemberChange : PlayRecord
    {
        #region コンストラクタ
        /// <summary>プレイ記録[選手交代]クラスのインスタンスを初期化します。</summary>
        public PlayRecordMemberChange()
            : this(PlayRecordType.MemberChange)
        {
        }

        /// <summary>プレイ記録[選手交代]クラスの継承先のインスタンスを初期化します。</summary>
        public PlayRecordMemberChange(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>プレイ記録[選手交代]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordString">初期化するときに使用する文字列。</param>
        public PlayRecordMemberChange(string recordString)
            : this(recordString.Split(','))
        {
            // The split happens before this check, so the array constructor and base parsing run
            // first.
            if (recordString.Length == 0)
                throw new ArgumentException("Specified string is empty.");
        }

        /// <summary>プレイ記録[選手交代]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordValues">初期化するときに使用する文字列配列。</param>
        public PlayRecordMemberChange(string[] recordValues)
            : base(recordValues)
        {
            this.initialize(recordValues);
        }
        #endregion
        // +--------+---------+------+------+------+
        // | インデックス値 |  0   |  1   |  2   |  3   |
        // +--------+---------+------+------+------+
        // |   内容  | プレイ記録 |  ?   | 交代 | 変更数 |
        // |        | タイプ   |      | モード |      |
        // +--------+---------+------+------+------+
        // +--------+------+-------+------+------+
        // |  4n+4  | 4n+5 |  4n+6 | 4n+7 |
        // +--------+------+-------+------+
        // |  打順  |背番号 | 名前  | 守備 |
        // +--------+------+-------+------+

        #region フィールド
        /// <summary>メンバー交代数を取得、または設定します。</summary>
        public int NumberOfChange = 0;

        /// <summary>メンバー交代のモード種類を取得、または設定します。</summary>
        public MemberChangeMode Mode = MemberChangeMode.ChangeFielder;

        /// <summary>交代情報オブジェクトのリストを取得、または設定します。</summary>
        public List<ChangingMember> ChangingMembers = new List<ChangingMember>();
        #endregion

        #region オーバーライドプロパティ
        /// <summary>現在のプレイ記録が持つタイプのId列挙値を取得、もしくは設定します。</summary>
        public override PlayRecordType Type
        {
            get
            {
                return PlayRecordType.MemberChange;
            }
            set
            {
                if (value != PlayRecordType.MemberChange)
                    throw new InvalidOperationException("Specified type is invalid.");
            }
        }

        /// <summary>現在の選手交代クラスが持つ主要メンバー種別を取得します。</summary>
        public override PlayTargetKind TargetKind
        {
            get
            {
                // Only pinch runners target the runner; every other mode, including pitcher
                // changes, reports Batter.
                if (this.Mode == MemberChangeMode.PinchRunner)
                    return PlayTargetKind.Runner;
                return PlayTargetKind.Batter;
            }
        }
        #endregion

        #region メソッド
        /// <summary>現在の選手交代クラスをレコード文字列に変換します。</summary>
        public override string ToRecordString()
        {
            var valueList = new List<object>();

            valueList.Add(base.ToRecordString());
            valueList.Add((int)this.Mode);
            valueList.Add(this.NumberOfChange);

            // Loops over NumberOfChange, not the list, so the list needs at least that many items.
            for (int i = 0; i < this.NumberOfChange; i++)
            {
                var mem = this.ChangingMembers[i];
                valueList.Add(mem.Order);
                valueList.Add(mem.Number);
                // Names are written raw; a comma in a name would break the four-field stride when
                // read back.
                valueList.Add(mem.Name);
                valueList.Add((int)mem.Position);
            }
            return string.Join(",", valueList);
        }

        /// <summary>現在の選手交代クラスを説明する簡易的な文字列を取得します。</summary>
        public override string GetShortDescription()
        {
            return string.Format("{0}", this.modeToString());
        }

        private string modeToString()
        {
            switch (this.Mode)
            {
                case MemberChangeMode.StartingMember:
                    return "スタメン";
                case MemberChangeMode.PinchHitter:
                    return "代打";
                case MemberChangeMode.PinchRunner:
                    return "代走";
                case MemberChangeMode.ChangeFielder:
                    return "野手交代";
                case MemberChangeMode.ChangePitcher:
                    return "投手交代";
                default:
                    return "その他";
            }
        }

        private void initialize(string[] recordValues)
        {
            // With fewer than four fields NumberOfChange stays 0 and no members are read.
            if (recordValues.Length > 3)
            {
                this.Mode = (MemberChangeMode)int.Parse(recordValues[2]);
                this.NumberOfChange = int.Parse(recordValues[3]);
            }
            for (int i = 0; i < this.NumberOfChange; i++)
            {
                var mem = new ChangingMember();
                // Member i's block starts at 4+4*i; for example member 1 occupies indexes 8-11.
                var unitIndex = 4 * i;  // 交代毎の割当レコード数

                mem.Order = int.Parse(recordValues[4 + unitIndex]);
                mem.Number = recordValues[5 + unitIndex];
                mem.Name = recordValues[6 + unitIndex];
                mem.Position = (PlayerPosition)int.Parse(recordValues[7 + unitIndex]);
                // Each member takes the record's mode rather than a value from the line.
                mem.MemberType = this.Mode; // 交代モードを交代選手の種類に設定
                this.ChangingMembers.Add(mem);
            }
        }
        #endregion
    }
}
