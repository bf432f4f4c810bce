using System;
using System.Xml.Serialization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>プレイ記録(ボーク)を定義するクラスです。</summary>
    public class PlayRecordBalk : PlayRecordBall
    {
        #region コンストラクタ
        /// <summary>プレイ記録[ボーク]クラスのインスタンスを初期化します。</summary>
        public PlayRecordBalk()
            : this(PlayRecordType.Balk)
        {
        }

        /// <summary>プレイ記録[ボーク]クラスの継承先のインスタンスを初期化します。</summary>
        /// <param name="type">プレイ記録タイプ。</param>
        public PlayRecordBalk(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>プレイ記録[ボーク]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordString">初期化するときに使用する文字列。</param>
        public PlayRecordBalk(string recordString)
            : this(recordString.Split(','))
        {
            // The split happens before this check, so the array constructor and base parsing run
            // first.
            if (recordString.Length == 0)
                throw new ArgumentException("Specified string is empty.");
        }

        /// <summary>プレイ記録[ボーク]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordValues">初期化するときに使用する文字列配列。</param>
        public PlayRecordBalk(string[] recordValues)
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
                // The getter ignores the stored base type, so Type always reads Balk whatever was
                // passed to the constructor.
                return PlayRecordType.Balk;
            }
            set
            {
                // Assigning Balk again is a no-op; any other value throws.
                if (value != PlayRecordType.Balk)
                    throw new InvalidOperationException("Specified type is invalid.");
            }
        }
        #endregion

        #region メソッド
        /// <summary>現在のボーククラスを説明する簡易的な文字列を取得します。</summary>
        public override string GetShortDescription()
        {
            return "ボーク";
        }
        #endregion
    }
}
