using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>プレイ記録(振り逃げ)を定義するクラスです。</summary>
    public class PlayRecordRunaway : PlayRecord
    {
        /// <summary>振り逃げ理由の種類です。</summary>
        public enum ReasonKind
        {
            /// <summary>
            /// Values are implicit 0 and 1 and are stored as these integers at index 2.
            /// </summary>
            WildPitch,  // 暴投
            PassBall,   // 捕逸
        }

        /// <summary>振り逃げの結果の種類です。</summary>
        public enum ResultKind
        {
            /// <summary>
            /// Values are implicit 0 and 1 and are stored as these integers at index 3.
            /// </summary>
            Safe,
            Out,
        }

        /// <summary>振り逃げ理由を取得、または設定します。</summary>
        public ReasonKind Reason;

        /// <summary>振り逃げの結果を取得、または設定します。</summary>
        public ResultKind Result;

        /* 打球フロー */
        /// <summary>ボールフローを取得、または設定します。</summary>
        public List<FieldPlayer> BallFlow = new List<FieldPlayer>();

        /// <summary>プレイ記録[振り逃げ]クラスのインスタンスを初期化します。</summary>
        public PlayRecordRunaway()
            : base(PlayRecordType.Runaway)
        {
        }

        /// <summary>プレイ記録[振り逃げ]クラスの継承先のインスタンスを初期化します。</summary>
        public PlayRecordRunaway(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>プレイ記録[振り逃げ]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordString">初期化するときに使用する文字列。</param>
        public PlayRecordRunaway(string recordString)
            :this(recordString.Split(','))
        {
            if (recordString.Length == 0)
                throw new ArgumentException("Specified string is empty.");
        }

        /// <summary>プレイ記録[振り逃げ]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordValues">初期化するときに使用する文字列配列。</param>
        public PlayRecordRunaway(string[] recordValues)
            : base(recordValues)
        {
            // Reason and result are mandatory; an Out result also needs indexes 4 and 5.
            if (recordValues.Length < 4)
                throw new ArgumentException("Specified record compoments is invalid.");
            this.initialize(recordValues);
        }
        // +-------+---------+-------+-------+-------+----------+
        // | インデックス値 |    0    |   1   |   2   |   3   |   4-5    |
        // +-------+---------+-------+-------+-------+----------+
        // |   内容  | プレイ記録 |   ?   | 理由  | 結果  | 打球フロー |
        // |       | タイプ   |       |       |       | (アウト時) |
        // +-------+---------+-------+-------+-------+----------+

        #region オーバーライドプロパティ
        /// <summary>現在のプレイ記録が持つタイプのId列挙値を取得、もしくは設定します。</summary>
        public override PlayRecordType Type
        {
            get
            {
                return PlayRecordType.Runaway;
            }
            set
            {
                if (value != PlayRecordType.Runaway)
                    throw new InvalidOperationException("Specified type is invalid.");
            }
        }
        #endregion

        #region メソッド
        /// <summary>現在の振り逃げクラスをレコード文字列に変換します。</summary>
        public override string ToRecordString()
        {
            var valueList = new List<object>();
            valueList.Add(base.ToRecordString());
            valueList.Add((int)this.Reason);
            valueList.Add((int)this.Result);

            // Two flow entries are written only for Out, so BallFlow must then hold at least two.
            if (this.Result == ResultKind.Out)
            {
                valueList.Add((int)this.BallFlow[0]);
                valueList.Add((int)this.BallFlow[1]);
            }
            return string.Join(",", valueList);
        }

        /// <summary>現在の振り逃げクラスを説明する簡易的な文字列を取得します。</summary>
        public override string GetShortDescription()
        {
            // An out shows no reason text.
            if (this.Result == ResultKind.Out)
            {
                return "振り逃げアウト";
            }
            return string.Format("振り逃げ ({0})", this.reasonToString());
        }

        private string reasonToString()
        {
            switch (this.Reason)
            {
                case ReasonKind.WildPitch:
                    return "暴投";
                case ReasonKind.PassBall:
                    return "捕逸";
                default:
                    return "その他";
            }
        }
        private void initialize(string[] recordValues)
        {
            this.Reason = (ReasonKind)int.Parse(recordValues[2]);
            this.Result = (ResultKind)int.Parse(recordValues[3]);

            // Safe records stop at index 3 and leave BallFlow empty.
            if (this.Result == ResultKind.Out)
            {
                this.BallFlow.Add((FieldPlayer)int.Parse(recordValues[4]));
                this.BallFlow.Add((FieldPlayer)int.Parse(recordValues[5]));
            }
        }
        #endregion
    }
}
