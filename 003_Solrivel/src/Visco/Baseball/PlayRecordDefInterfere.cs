using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>プレイ記録(守備妨害)を定義するクラスです。</summary>
    public class PlayRecordDefInterfere : PlayRecord
    {
        #region コンストラクタ
        /// <summary>プレイ記録[守備妨害]クラスのインスタンスを初期化します。</summary>
        public PlayRecordDefInterfere()
            : base(PlayRecordType.DefInterfere)
        {
        }

        /// <summary>プレイ記録[守備妨害]クラスの継承先のインスタンスを初期化します。</summary>
        public PlayRecordDefInterfere(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>プレイ記録[守備妨害]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordString">初期化するときに使用する文字列。</param>
        public PlayRecordDefInterfere(string recordString)
            : this(recordString.Split(','))
        {
            // The split happens before this check, so the array constructor and base parsing run
            // first.
            if (recordString.Length == 0)
                throw new ArgumentException("Specified string is empty.");
        }

        /// <summary>プレイ記録[守備妨害]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordValues">初期化するときに使用する文字列配列。</param>
        public PlayRecordDefInterfere(string[] recordValues)
            : base(recordValues)
        {
            // Unlike the ball record, this requires index 2; a shorter record throws
            // IndexOutOfRangeException.
            this.initialize(recordValues);
        }
        #endregion
        // +-------+---------+-------+-------+
        // | インデックス値 |    0    |   1   |   2   |
        // +-------+---------+-------+-------+
        // |   内容  | プレイ記録 |   ?   | 野手  |
        // |       | タイプ   |       |       |
        // +-------+---------+-------+-------+

        #region フィールド
        /// <summary>現在の守備妨害クラスが持つ野手を取得、または設定します。</summary>
        public FieldPlayer FieldPlayer;
        #endregion

        #region オーバーライドプロパティ
        /// <summary>現在のプレイ記録が持つタイプのId列挙値を取得、もしくは設定します。</summary>
        public override PlayRecordType Type
        {
            get
            {
                return PlayRecordType.DefInterfere;
            }
            set
            {
                if (value != PlayRecordType.DefInterfere)
                    throw new InvalidOperationException("Specified type is invalid.");
            }
        }
        #endregion

        #region メソッド
        /// <summary>現在の守備妨害クラスをレコード文字列に変換します。</summary>
        public override string ToRecordString()
        {
            var valueList = new List<object>();
            valueList.Add(base.ToRecordString());
            // Written as the enum's integer so initialize can parse it back with int.Parse.
            valueList.Add((int)this.FieldPlayer);

            return string.Join(",", valueList);
        }

        /// <summary>現在の守備妨害クラスを説明する簡易的な文字列を取得します。</summary>
        public override string GetShortDescription()
        {
            return "守備妨害";
        }

        private void initialize(string[] recordValues)
        {
            // Any integer is accepted by the cast, including values outside 1-9.
            this.FieldPlayer = (FieldPlayer)int.Parse(recordValues[2]);
        }
        #endregion
    }
}
