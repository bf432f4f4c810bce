using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>プレイ記録(掛打2)を定義するクラスです。</summary>
    public class PlayRecordKakeen2 : PlayRecord
    {
        #region コンストラクタ
        /// <summary>プレイ記録[掛打2]クラスのインスタンスを初期化します。</summary>
        public PlayRecordKakeen2()
            : this(PlayRecordType.Kakeen2)
        {
        }

        /// <summary>プレイ記録[掛打2]クラスの継承先のインスタンスを初期化します。</summary>
        public PlayRecordKakeen2(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>プレイ記録[掛打2]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordString">初期化するときに使用する文字列。</param>
        public PlayRecordKakeen2(string recordString)
            : this(recordString.Split(','))
        {
            // The split happens before this check, so the array constructor and base parsing run
            // first.
            if (recordString.Length == 0)
                throw new ArgumentException("Specified string is empty.");
        }

        /// <summary>プレイ記録[掛打2]クラスのインスタンスを初期化します。</summary>
        /// <param name="recordValues">初期化するときに使用する文字列配列。</param>
        public PlayRecordKakeen2(string[] recordValues)
            : base(recordValues)
        {
            // Records with 20 or fewer fields leave every list empty, and ToRecordString would
            // then fail indexing Flow.
            this.initialize(recordValues);
        }
        #endregion
        // +-------+---------+---+----+------+-----+-----+------+------+------+------+------+
        // | インデックス値 |    0    | 2 |3-11|12-13 | 14  | 15  |  16  |  17  |  18  |  19  |  20  |
        // +-------+---------+---+----+------+-----+-----+------+------+------+------+------+
        // |   内容  | プレイ記録 |結果|打球|復帰  |打球 |落下 |エラー |フェア |犠打  |自責点|走者数|
        // |       | タイプ   |   |フロー|フロー |ライン|地点 |フロー |      |絡み  | 有無 |      |
        // +-------+---------+---+----+------+-----+-----+------+------+------+------+------+

        // +--------+----------------+------------------+-----------------+
        // | インデックス値 | 21+i*11       | 22+i*11          | 23+i*11～31+i*11 |
        // +--------+----------------+------------------+-----------------+
        // |    内容  | 対象走者       | エラーフロー位置   | 走者フロー       |
        // +--------+----------------+------------------+-----------------+

        // +--------+----------------+------------------------+
        // | インデックス値 | 21+走者数*11   | 22+走者数*11+i         |
        // +--------+----------------+------------------------+
        // |    内容  | 打者のアウト種類 | 走者毎のアウト種類       |
        // +--------+----------------+------------------------+

        #region フィールド
        /// <summary>現在の掛打クラスが持つ結果値の種類を取得、または設定します。</summary>
        public KakeenResult Result;

        /* 打球フロー */

        /// <summary>野手名の数値される配列(1-9)。0 は利用しません。</summary>
        public List<int> Flow = new List<int>();

        /// <summary>捕球者からの復帰フローの野手名の数値される配列。</summary>
        public List<int> ReturnFlow = new List<int>();

        /// <summary>現在のかけ打ちプレイの打球ラインを取得、または設定します。</summary>
        public BallLineType BallLine = BallLineType.Grounder;

        /// <summary>現在のかけ打ちプレイの打球の落下地点を取得、または設定します。</summary>
        public DropPoint DropPoint = DropPoint.Center;

        /// <summary>現在のかけ打ちプレイのエラーフローの種類(0、1、それ以外はエラーなし)を取得、または設定します。</summary>
        public int ErrorFlow = -1;

        /// <summary>現在のかけ打ちプレイのフェアフラグを取得、または設定します。</summary>
        public bool IsFair = true;

        /// <summary>現在のかけ打ちプレイの犠打絡みフラグを取得、または設定します。</summary>
        public bool IsGidaGarami = false;

        /// <summary>現在のかけ打ちプレイの対象となる走者の数を取得、または設定します。</summary>
        public int Pass = 0;

        /// <summary>打者のアウトの種類を取得、または設定します。</summary>
        public OutType OutType;

        /// <summary>現在のかけ打ちプレイの対象となる走者のリストを取得、または設定します。</summary>
        public List<RunnerPinchFlow> RunnerPinchFlows = new List<RunnerPinchFlow>();

        /// <summary>現在のKakeen2が持つ自責点フラグを取得、または設定します。</summary>
        public bool? IsEarnedRun = null;
        #endregion

        #region オーバーライドプロパティ
        /// <summary>現在のプレイ記録が持つタイプのId列挙値を取得、もしくは設定します。</summary>
        public override PlayRecordType Type
        {
            get
            {
                return PlayRecordType.Kakeen2;
            }
            set
            {
                if (value != PlayRecordType.Kakeen2)
                    throw new InvalidOperationException("Specified type is invalid.");
            }
        }
        #endregion

        #region プロパティ
        /// <summary>プレイ記録の復帰フローに値があるかを確認するプロパティ。</summary>
        public bool HasReturnFlow
        {
            get
            {
                return ReturnFlow.Any(x => x != 0);
            }
        }

        /// <summary>現在のかけ打ちプレイの打者に関連する RunnerPinchFlow オブジェクトを取得します。</summary>
        public RunnerPinchFlow BatterPinchFlow
        {
            get
            {
                // A new object is built on each read, so changes to the returned flow are not
                // kept.
                var flow = new RunnerPinchFlow();
                flow.Runner = -1;   // 打者を表す値
                flow.PinchFlow = new FieldPlayer[9];
                // Requires Flow to hold at least nine entries.
                for (int i = 0; i < 9; i++)
                    flow.PinchFlow[i] = (FieldPlayer)Flow[i];
                // ErrorFlow 0 marks the second-to-last throw and 1 the last; LastFlowIndex is
                // computed by RunnerPinchFlow from PinchFlow.
                if (this.ErrorFlow == 0)
                {
                    // 最後の一つ前の送球でエラー
                    flow.ErrorFlowIndex = flow.LastFlowIndex - 1;
                }
                else if (this.ErrorFlow == 1)
                {
                    // 最後の送球でエラー
                    flow.ErrorFlowIndex = flow.LastFlowIndex;
                }
                else
                    flow.ErrorFlowIndex = -1;   // エラーなし
                return flow;
            }
        }
        #endregion

        #region メソッド
        /// <summary>現在のインスタンスをレコード文字列に変換します。</summary>
        public override string ToRecordString()
        {
            var valueList = new List<object>();

            valueList.Add(base.ToRecordString());
            valueList.Add((int)this.Result);

            // Exactly nine flow and two return-flow entries are written, matching the fixed
            // indexes 3-11 and 12-13.
            for (int i = 0; i < 9; i++)
                valueList.Add(this.Flow[i]);

            for (int i = 0; i < 2; i++)
                valueList.Add(this.ReturnFlow[i]);

            valueList.Add((int)this.BallLine);
            valueList.Add((int)this.DropPoint);
            valueList.Add(this.ErrorFlow);
            valueList.Add(this.IsFair);
            valueList.Add(this.IsGidaGarami);
            valueList.Add(this.IsEarnedRun);
            // Pass is written as the runner count, yet the loop below writes every
            // RunnerPinchFlows entry; the two must agree or reading shifts.
            valueList.Add(this.Pass);
            // Each runner takes 11 fields: runner, error index, then nine flow entries.
            foreach (var pf in this.RunnerPinchFlows)
            {
                valueList.Add(pf.Runner);
                valueList.Add(pf.ErrorFlowIndex);
                for (int i = 0; i < 9; i++)
                    valueList.Add((int)pf.PinchFlow[i]);
            }
            // Out types come after all runner blocks, so their position depends on Pass. For
            // example, with Pass 2 the batter's is at 21+22=43 and the runners' at 44 and 45.
            valueList.Add((int)this.OutType);
            foreach (var pf in this.RunnerPinchFlows)
                valueList.Add((int)pf.OutType);

            return string.Join(",", valueList);
        }

        private void initialize(string[] recordValues)
        {
            // Index 20 (Pass) is the last fixed field, so at least 21 values are needed.
            if (recordValues.Length > 20)
            {
                this.Result = (KakeenResult)int.Parse(recordValues[2]);

                for (int i = 0; i < 9; i++)
                    this.Flow.Add(int.Parse(recordValues[3 + i]));

                for (int i = 0; i < 2; i++)
                    this.ReturnFlow.Add(int.Parse(recordValues[12 + i]));

                this.BallLine = (BallLineType)int.Parse(recordValues[14]);
                this.DropPoint = (DropPoint)int.Parse(recordValues[15]);
                this.ErrorFlow = int.Parse(recordValues[16]);
                this.IsFair = bool.Parse(recordValues[17]);
                this.IsGidaGarami = bool.Parse(recordValues[18]);
                this.IsEarnedRun = recordValues[19].ToNullableBool();
                this.Pass = int.Parse(recordValues[20]);

                for (int i = 0; i < this.Pass; i++)
                {
                    var rpf = new RunnerPinchFlow();
                    rpf.PinchFlow = new FieldPlayer[9];
                    // Runner i's block starts at 21+i*11; for example runner 1 reads indexes
                    // 32-42.
                    var unitIndex = i * 11;     // 走者1人辺りに割り当てられている要素数

                    rpf.Runner = int.Parse(recordValues[21 + unitIndex]);
                    rpf.ErrorFlowIndex  = int.Parse(recordValues[22 + unitIndex]);

                    for (int k = 0; k < 9; k++)
                        rpf.PinchFlow[k] = (FieldPlayer)int.Parse(recordValues[23 + unitIndex + k]);

                    this.RunnerPinchFlows.Add(rpf);
                }

                // Out types are optional, so older records that end after the runner blocks still
                // load.
                if (recordValues.Length > 21 + this.Pass * 11)
                {
                    var baseIndex = this.Pass * 11;
                    this.OutType = (OutType)int.Parse(recordValues[21 + baseIndex]);
                    if (this.RunnerPinchFlows.Count > 0)
                    {
                        for (int i = 0; i < this.Pass; i++)
                        {
                            // RunnerPinchFlow is copied out, changed and stored back, which keeps
                            // the update when it is a struct.
                            var item = this.RunnerPinchFlows[i];
                            item.OutType = (OutType)int.Parse(recordValues[22 + baseIndex + i]);
                            this.RunnerPinchFlows[i] = item;
                        }
                    }
                }
            }
        }

        /// <summary>現在のかけ打ちプレイを説明する簡易的な文字列を取得します。</summary>
        public override string GetShortDescription()
        {
            return string.Format("{0}", this.resultToString());
        }

        private string resultToString()
        {
            switch (this.Result)
            {
                case KakeenResult.Itiruida:
                    return "一塁打";
                case KakeenResult.Niruida:
                    return "二塁打";
                case KakeenResult.Sanruida:
                    return "三塁打";
                case KakeenResult.Honruida:
                    return "本塁打";
                // The extra-advance home run shares the plain home run label.
                case KakeenResult.Honruida_ExtraAdv:
                    return "本塁打";
                case KakeenResult.NaiyaAnda:
                    return "内野安打";
                case KakeenResult.BuntHit:
                    return "バントヒット";
                case KakeenResult.Sissaku:
                    if (!this.IsGidaGarami)
                        return "失策";
                    else
                        return "犠打失策";
                case KakeenResult.Yasen:
                    if (!this.IsGidaGarami)
                        return "野選";
                    else
                        return "犠打野選";
                case KakeenResult.Safe:
                    return "セーフ";
                case KakeenResult.Gida:
                    return "犠打";
                case KakeenResult.Gihi:
                    {
                        if (!this.IsFair)
                            return "ファウル犠飛";
                        else
                            return "犠飛";
                    }
                case KakeenResult.Out:
                    {
                        if (!this.IsFair)
                            return "ファウルアウト";
                        else
                            return "アウト";
                    }
                case KakeenResult.GidaSippai:
                    return "犠打失敗";
                case KakeenResult.GidaSippaiOut:
                    return "犠打失敗アウト";
                case KakeenResult.FoulError:
                    return "ファウルフライ失策";
                // Foul and any unlisted value fall through to the generic label.
                default:    // Foul
                    return "その他";
            }
        }
        #endregion
    }
}
