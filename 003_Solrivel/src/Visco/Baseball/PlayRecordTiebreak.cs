using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>プレイ記録(タイブレーク)を定義するクラスです。</summary>
    public class PlayRecordTiebreak : PlayRecord
    {
        #region コンストラクタ
        /// <summary>プレイ記録[タイブレーク]クラスのインスタンスを初期化します。</summary>
        public PlayRecordTiebreak()
            : this(PlayRecordType.Tiebreak)
        {
        }

        /// <summary>プレイ記録[タイブレーク]クラスの継承先のインスタンスを初期化します。</summary>
        public PlayRecordTiebreak(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>プレイ記録[タイブレーク]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordString">初期化するときに使用する文字列。</param>
        public PlayRecordTiebreak(string recordString)
            : this(recordString.Split(','))
        {
            // The split happens before this check, so the array constructor and base parsing run
            // first.
            if (recordString.Length == 0)
                throw new ArgumentException("Specified string is empty.");
        }

        /// <summary>プレイ記録[タイブレーク]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordValues">初期化するときに使用する文字列配列。</param>
        public PlayRecordTiebreak(string[] recordValues)
            : base(recordValues)
        {
            this.initialize(recordValues);
        }
        #endregion
        // +--------------+---------+-------+------------+--------------+---------------+---------------+---------------+
        // | インデックス値 |    0    |   1   |     2      |      3       |       4       |       5       |       6       |
        // +--------------+---------+-------+------------+--------------+---------------+---------------+---------------+
        // |   内容        | プレイ記録 |   ?   | アウトカウント | 1塁走者フラグ | 2塁走者フラグ  | 3塁走者フラグ | マーク文字列 |
        // |              | タイプ |       |            |              |               |               |               |
        // +--------------+---------+-------+------------+--------------+---------------+---------------+---------------+

        /// <summary>マーク文字列</summary>
        private string _mark = "TR";

        #region フィールド
        /// <summary>現在のタイブレーククラスが持つアウトカウントを取得、または設定します。</summary>
        public int OutCount;
        /// <summary>現在のタイブレーククラスが持つ一塁走者フラグを取得、または設定します。</summary>
        public bool Base1;
        /// <summary>現在のタイブレーククラスが持つ二塁走者フラグを取得、または設定します。</summary>
        public bool Base2;
        /// <summary>現在のタイブレーククラスが持つ三塁走者フラグを取得、または設定します。</summary>
        public bool Base3;
        #endregion

        #region オーバーライドプロパティ
        /// <summary>現在のプレイ記録が持つタイプのId列挙値を取得、もしくは設定します。</summary>
        public override PlayRecordType Type
        {
            get
            {
                return PlayRecordType.Tiebreak;
            }
            set
            {
                if (value != PlayRecordType.Tiebreak)
                    throw new InvalidOperationException("Specified type is invalid.");
            }
        }
        #endregion

        #region プロパティ
        /// <summary>現在のタイブレーククラスが持つマーク文字列を取得、または設定します。</summary>
        public string Mark
        {
            get { return this._mark; }
            set
            {
                // A null value throws NullReferenceException here before the empty check.
                if (value.Length == 0)
                    throw new InvalidOperationException("Specified string is empty.");
                // A comma would split the mark across fields when the record is read back.
                if (value.Contains(','))
                    throw new InvalidOperationException(@"Value must not contains comma.");
                this._mark = value;
            }
        }
        /// <summary>
        /// Counts occupied bases; for example bases 1 and 3 give 2.
        /// </summary>
        public int RunnerCount
        {
            get
            {
                int count = 0;
                if (this.Base1)
                    count++;
                if (this.Base2)
                    count++;
                if (this.Base3)
                    count++;
                return count;
            }
        }
        #endregion

        #region メソッド
        /// <summary>現在のタイブレーククラスをレコード文字列に変換します。</summary>
        public override string ToRecordString()
        {
            var valueList = new List<object>();
            valueList.Add(base.ToRecordString());
            valueList.Add(this.OutCount);
            valueList.Add(this.Base1);
            valueList.Add(this.Base2);
            valueList.Add(this.Base3);
            // Last field, index 6; the Mark setter keeps it free of commas.
            valueList.Add(this.Mark);

            return string.Join(",", valueList);
        }

        /// <summary>現在のタイブレーククラスを説明する簡易的な文字列を取得します。</summary>
        public override string GetShortDescription()
        {
            return "タイブレーク";
        }

        private void initialize(string[] recordValues)
        {
            // All five fields through index 6 are required; otherwise this throws.
            if (recordValues.Length > 6)
            {
                this.OutCount = int.Parse(recordValues[2]);
                this.Base1 = bool.Parse(recordValues[3]);
                this.Base2 = bool.Parse(recordValues[4]);
                this.Base3 = bool.Parse(recordValues[5]);
                // Goes through the setter, so an empty or comma-holding mark in the record fails
                // loading.
                this.Mark = recordValues[6];
            }
            else
                throw new InvalidOperationException("Faild to initialize.");
        }
        #endregion
    }
}
