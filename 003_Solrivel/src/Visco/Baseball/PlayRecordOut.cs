using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>プレイ記録(アウト)を定義するクラスです。</summary>
    public class PlayRecordOut : PlayRecord
    {
        #region コンストラクタ
        /// <summary>プレイ記録[アウト]クラスのインスタンスを初期化します。</summary>
        public PlayRecordOut()
            : this(PlayRecordType.Out)
        {
        }

        /// <summary>プレイ記録[アウト]クラスの継承先のインスタンスを初期化します。</summary>
        /// <param name="type">プレイ記録タイプ。</param>
        public PlayRecordOut(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>プレイ記録[アウト]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordString">初期化するときに使用する文字列。</param>
        public PlayRecordOut(string recordString)
            : this(recordString.Split(','))
        {
            // The split happens before this check, so the array constructor and base parsing run
            // first.
            if (recordString.Length == 0)
                throw new ArgumentException("Specified string is empty.");
        }

        /// <summary>プレイ記録[アウト]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordValues">初期化するときに使用する文字列配列。</param>
        public PlayRecordOut(string[] recordValues)
            : base(recordValues)
        {
            this.initialize(recordValues);
        }
        #endregion
        // アウトのレコードには、2つのタイプが存在する。
        // 1.タッチ・封殺、暴走等、盗塁刺、牽制死のパターン。
        //   +-------+---------+-------+-------+-----------+------+------+
        //   | インデックス値 |    0    |   1   |   2   |   3～11   |  12  |  13  |
        //   +-------+---------+-------+-------+-----------+------+------+
        //   |   内容  | プレイ記録 |   ?   | アウト | 打球フロー | 確認 | アウト |
        //   |       | タイプ   |       | 事由  |           | 時機 | 種類  |
        //   +-------+---------+-------+-------+-----------+------+------+
        // 2.守備妨害のパターン
        //   +-------+---------+-------+-------+----------+
        //   | インデックス値 |    0    |   1   |   2   |    3     |
        //   +-------+---------+-------+-------+----------+
        //   |   内容  | プレイ記録 |   ?   | アウト | 守備妨害 |
        //   |       | タイプ   |       | 事由  | 野手     |
        //   +-------+---------+-------+-------+----------+

        #region フィールド
        /// <summary>現在のアウトクラスが持つアウト事由を取得、または設定します。</summary>
        public OutReason Reason;

        /// <summary>現在のアウトクラスが持つ打球のフローを取得、または設定します。</summary>
        public List<FieldPlayer> BallFlow = new List<FieldPlayer>();

        /// <summary>現在のアウトクラスが持つアウトの種類を取得、または設定します。</summary>
        public OutType? OutType = null;

        /// <summary>現在のアウトクラスが持つ違反確認時機の種類を取得、または設定します。</summary>
        public OccasionCase? CheckTiming = null;

        /// <summary>現在のアウトクラスが持つ守備妨害者を取得、または設定します。</summary>
        public FieldPlayer? Fielder = null;
        #endregion

        #region オーバーライドプロパティ
        /// <summary>現在のプレイ記録が持つタイプのId列挙値を取得、もしくは設定します。</summary>
        public override PlayRecordType Type
        {
            get
            {
                return PlayRecordType.Out;
            }
            set
            {
                if (value != PlayRecordType.Out)
                    throw new InvalidOperationException("Specified type is invalid.");
            }
        }

        /// <summary>現在の記録クラスが持つ主要メンバー種別を取得します。</summary>
        public override PlayTargetKind TargetKind
        {
            get
            {
                // All out records target the runner, including defensive interference.
                return PlayTargetKind.Runner;
            }
        }
        #endregion

        #region メソッド
        /// <summary>現在のアウトクラスをレコード文字列に変換します。</summary>
        public override string ToRecordString()
        {
            var valueList = new List<object>();
            valueList.Add(base.ToRecordString());
            valueList.Add((int)this.Reason);

            // The layout depends on Reason: flow, timing and out type, or a single fielder for
            // interference.
            switch (this.Reason)
            {
                case OutReason.Touch:
                    for (int i = 0; i < 9; i++)
                        valueList.Add((int)this.BallFlow[i]);
                    // .Value throws if CheckTiming or OutType is null, so these reasons need both
                    // set before saving.
                    valueList.Add((int)this.CheckTiming.Value);
                    valueList.Add((int)this.OutType.Value);
                    break;
                case OutReason.OverRun:
                case OutReason.StealOut:
                case OutReason.PickoffOut:
                    for (int i = 0; i < 9; i++)
                        valueList.Add((int)this.BallFlow[i]);
                    valueList.Add((int)this.CheckTiming.Value);
                    valueList.Add((int)this.OutType.Value);
                    break;
                case OutReason.DefInterfere:
                    // Throws if Fielder is null.
                    valueList.Add((int)this.Fielder.Value);
                    break;
            }

            return string.Join(",", valueList);
        }

        /// <summary>現在のアウトクラスを説明する簡易的な文字列を取得します。</summary>
        public override string GetShortDescription()
        {
            return string.Format("アウト ({0})", this.reasonToString());
        }

        private string reasonToString()
        {
            switch (this.Reason)
            {
                case OutReason.Touch:
                    return "タッチ・封殺";
                case OutReason.OverRun:
                    return "暴走等";
                case OutReason.StealOut:
                    return "盗塁刺";
                case OutReason.PickoffOut:
                    return "牽制死";
                case OutReason.DefInterfere:
                    return "守備妨害";
                default:
                    return "その他";
            }
        }

        private void initialize(string[] recordValues)
        {
            // Without field 2 Reason keeps its default, Touch, and then needs the full layout
            // below.
            if (recordValues.Length > 2)
                this.Reason = (OutReason)int.Parse(recordValues[2]);

            switch (this.Reason)
            {
                case OutReason.Touch:
                    if (recordValues.Length > 13)
                    {
                        // Indexes 3-11 are the nine flow slots, 12 is timing and 13 is out type,
                        // so at least 14 values are required.
                        this.BallFlow = new List<FieldPlayer>(9);
                        for (int i = 3; i < 12; i++)
                            this.BallFlow.Add((FieldPlayer)int.Parse(recordValues[i]));
                        this.CheckTiming = (OccasionCase)int.Parse(recordValues[12]);
                        this.OutType = (OutType)int.Parse(recordValues[13]);
                    }
                    else
                        throw new InvalidOperationException("Faild to initialize.");
                    break;
                case OutReason.OverRun:
                case OutReason.StealOut:
                case OutReason.PickoffOut:
                    if (recordValues.Length > 13)
                    {
                        this.BallFlow = new List<FieldPlayer>(9);
                        for (int i = 3; i < 12; i++)
                            this.BallFlow.Add((FieldPlayer)int.Parse(recordValues[i]));
                        this.CheckTiming = (OccasionCase)int.Parse(recordValues[12]);
                        this.OutType = (OutType)int.Parse(recordValues[13]);
                    }
                    else
                        throw new InvalidOperationException("Faild to initialize.");
                    break;
                case OutReason.DefInterfere:
                    // Interference records get nine empty slots so BallFlow always has nine
                    // entries; all nine start as FieldPlayer.NONE.
                    this.BallFlow = new List<FieldPlayer>()
                    {
                        FieldPlayer.NONE, FieldPlayer.NONE, FieldPlayer.NONE,
                        FieldPlayer.NONE, FieldPlayer.NONE, FieldPlayer.NONE,
                        FieldPlayer.NONE, FieldPlayer.NONE, FieldPlayer.NONE,
                    };
                    if (recordValues.Length > 3)
                        this.Fielder = (FieldPlayer)int.Parse(recordValues[3]);
                    else
                        throw new InvalidOperationException("Faild to initialize.");
                    break;
                default:
                    // Unknown reason codes are rejected here rather than loaded with empty fields.
                    throw new InvalidOperationException("Specified reason is invalid.");
            }
        }
        #endregion
    }
}
