using System;
using System.Xml.Serialization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>プレイ記録(打撃妨害)を定義するクラスです。</summary>
    public class PlayRecordInterfere : PlayRecordBall
    {
        #region コンストラクタ
        /// <summary>プレイ記録[打撃妨害]クラスのインスタンスを初期化します。</summary>
        public PlayRecordInterfere()
            : this(PlayRecordType.Interfere)
        {
        }

        /// <summary>プレイ記録[打撃妨害]クラスの継承先のインスタンスを初期化します。</summary>
        /// <param name="type">プレイ記録タイプ。</param>
        public PlayRecordInterfere(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>プレイ記録[打撃妨害]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordString">初期化するときに使用する文字列。</param>
        public PlayRecordInterfere(string recordString)
            : this(recordString.Split(','))
        {
            // The split happens before this check, so the array constructor and base parsing run
            // first.
            if (recordString.Length == 0)
                throw new ArgumentException("Specified string is empty.");
        }

        /// <summary>プレイ記録[打撃妨害]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordValues">初期化するときに使用する文字列配列。</param>
        public PlayRecordInterfere(string[] recordValues)
            : base(recordValues)
        {
        }
        #endregion
        // +-------+---------+
        // | インデックス値 |    0    |
        // +-------+---------+
        // |   内容  | プレイ記録 |
        // |       | タイプ   |
        // +-------+---------+

        #region オーバーライドプロパティ
        /// <summary>現在のプレイ記録が持つタイプのId列挙値を取得、もしくは設定します。</summary>
        public override PlayRecordType Type
        {
            get
            {
                // Fixed regardless of the stored base type; the inherited earned-run field stays
                // at index 2.
                return PlayRecordType.Interfere;
            }
            set
            {
                if (value != PlayRecordType.Interfere)
                    throw new InvalidOperationException("Specified type is invalid.");
            }
        }
        #endregion

        #region メソッド
        /// <summary>現在の打撃妨害クラスを説明する簡易的な文字列を取得します。</summary>
        public override string GetShortDescription()
        {
            return "打撃妨害";
        }
        #endregion
    }
}
