using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>プレイ記録(ボール)を定義するクラスです。</summary>
    public class PlayRecordBall : PlayRecord
    {
        #region コンストラクタ
        /// <summary>プレイ記録[ボール]クラスのインスタンスを初期化します。</summary>
        public PlayRecordBall()
            : this(PlayRecordType.Ball)
        {
        }

        /// <summary>プレイ記録[ボール]クラスの継承先のインスタンスを初期化します。</summary>
        /// <param name="type">プレイ記録タイプ。</param>
        public PlayRecordBall(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>プレイ記録[ボール]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordString">初期化するときに使用する文字列。</param>
        public PlayRecordBall(string recordString)
            : this(recordString.Split(','))
        {
            // The split runs before this check, so an empty string first reaches the array
            // constructor as a one-element array and this throw happens only after base parsing
            // succeeds.
            if (recordString.Length == 0)
                throw new ArgumentException("Specified string is empty.");
        }

        /// <summary>プレイ記録[ボール]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordValues">初期化するときに使用する文字列配列。</param>
        public PlayRecordBall(string[] recordValues)
            : base(recordValues)
        {
            // Field 1 is consumed by the base record; this class reads from index 2 onward.
            this.initialize(recordValues);
        }
        #endregion
        // +-------+---------+-------+-------+
        // | インデックス値 |    0    |   1   |   2   |
        // +-------+---------+-------+-------+
        // |   内容  | プレイ記録 |   ?   | 自責点 |
        // |       | タイプ   |       | 有無   |
        // +-------+---------+-------+-------+

        #region プロパティ
        /// <summary>現在のボールクラスが持つ自責点フラグを取得、または設定します。</summary>
        public bool? IsEarnedRun = null;
        #endregion

        #region オーバーライドプロパティ
        /// <summary>現在のプレイ記録が持つタイプのId列挙値を取得、もしくは設定します。</summary>
        public override PlayRecordType Type
        {
            get
            {
                return base.Type;
            }
            // Only plain and intentional balls are accepted here; subclasses override this setter
            // to pin their own single type.
            set
            {
                switch (value)
                {
                    case PlayRecordType.Ball:
                    case PlayRecordType.BallIntentional:
                        base.Type = value;
                        break;

                    default:
                        throw new InvalidOperationException("Specified type is invalid.");
                }
            }
        }
        #endregion

        #region メソッド
        /// <summary>現在のボールクラスをレコード文字列に変換します。</summary>
        public override string ToRecordString()
        {
            var valueList = new List<object>();
            valueList.Add(base.ToRecordString());
            // A null flag is written through string.Join as an empty field, which ToNullableBool
            // reads back on load.
            valueList.Add(this.IsEarnedRun);

            return string.Join(",", valueList);
        }

        /// <summary>現在のボールを説明する簡易的な文字列を取得します。</summary>
        public override string GetShortDescription()
        {
            switch (this.Type)
            {
                case PlayRecordType.Ball:
                    return "ボール";

                case PlayRecordType.BallIntentional:
                    return "ボール(敬遠)";
            }
            // Reached only if a subclass keeps this override while fixing Type to a value outside
            // the two cases above.
            return null;
        }

        private void initialize(string[] recordValues)
        {
            // Records without field 2 leave IsEarnedRun null rather than failing.
            if (recordValues.Length > 2)
                this.IsEarnedRun = recordValues[2].ToNullableBool();
        }
        #endregion
    }
}
