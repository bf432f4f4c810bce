using System;
using System.Collections.Generic;
using System.Linq;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 走者が塁間を進んだことを示すプレイ記録を取り扱うクラスを表します。
    /// </summary>
    public class PlayRecordAdvance : PlayRecord
    {
        public PlayRecordAdvance()
            : this(PlayRecordType.Advance)
        {
        }

        /// <summary>
        /// プレイ記録の種類を指定して、<see cref="PlayRecordAdvance"/>クラスの新しいインスタンスを初期化します。
        /// </summary>
        public PlayRecordAdvance(PlayRecordType type)
            : base(type)
        {
        }

        /// <summary>
        /// プレイ記録の文字列を指定して、<see cref="PlayRecordAdvance"/>クラスの新しいインスタンスを初期化します。
        /// </summary>
        public PlayRecordAdvance(string recordString)
            : this(recordString.Split(new char[] { ',' }))
        {
            if (recordString.Length == 0)
            {
                throw new ArgumentException("Specified string is empty.");
            }
        }

        /// <summary>
        /// プレイ記録を構成するフィールドの文字列を格納した列挙体から、<see cref="PlayRecordAdvance"/>クラスの新しいインスタンスを初期化します。
        /// </summary>
        /// <param name="recordValues">初期化に使用するフィールドの文字列を格納した列挙体。</param>
        public PlayRecordAdvance(string[] recordValues)
            : base(recordValues)
        {
            initialize(recordValues);
        }

        /// <summary>
        /// The type is fixed. Setting any other value throws, which keeps the type field and the
        /// layout consistent.
        /// </summary>
        public override PlayRecordType Type
        {
            get { return PlayRecordType.Advance; }
            set
            {
                if (value != PlayRecordType.Advance)
                {
                    throw new InvalidOperationException("Specified type is invalid.");
                }
            }
        }

        public override PlayTargetKind TargetKind
        {
            get { return PlayTargetKind.Runner; }
        }

        #region データメンバ

        /// <summary>
        /// 進塁の理由。
        /// </summary>
        public AdvanceReason Reason;
        /// <summary>
        /// 次の塁還への進塁が可能かどうか示す値。
        /// </summary>
        public bool Continue;
        /// <summary>
        /// 走者に直接関わった打者の背番号。
        /// </summary>
        public int RelatedBatter;
        /// <summary>
        /// 進塁の数。
        /// </summary>
        public int AdvNum = 1;
        /// <summary>
        /// 自責点が加算されているかどうか示す値。
        /// </summary>
        public bool? IsEarnedRun;
        /// <summary>
        /// 打者走者の中で打点が記録されているかどうか示す値。
        /// </summary>
        public bool NotRBIs = true;
        /// <summary>
        /// この進塁が、野手への送球間もしくは捕手への送球間における進塁なのか、それ以外なのかを示す値。
        /// </summary>
        public OccasionCase? CheckTiming;
        /// <summary>
        /// <see cref="AdvanceReason.Obstraction"/>の場合は走者が直接接触した野手、 <see cref="AdvanceReason.Sissaku"/>の場合はエラーを起こした野手。それ以外の場合は<see langword="null"/>。
        /// </summary>
        public FieldPlayer? Fielder;
        /// <summary>
        /// 打球経路(送球経路)のフロー。
        /// </summary>
        public List<FieldPlayer> BallFlow = new List<FieldPlayer>();
        /// <summary>
        /// エラーを起こした野手の配列のインデックスを表す値。
        /// </summary>
        public int? ErrorFlowIndex = null;

        #endregion

        #region メソッド

        /// <summary>
        /// このプレイ記録を表す文字列を生成します。
        /// </summary>
        /// <returns>このプレイ記録を表す文字列。</returns>
        public override string ToRecordString()
        {
            // Layout: the base fields come first, then fields 2–5 (reason, advance count, continue
            // flag, earned-run flag). Further fields depend on the reason and must match
            // initialize.
            List<object> values = new List<object>();
            values.Add(base.ToRecordString());
            values.Add((int)Reason);//2
            values.Add(AdvNum);//3
            values.Add(Continue);//4
            values.Add(IsEarnedRun);//5

            switch (Reason)
            {
                case AdvanceReason.Steal:
                case AdvanceReason.WildPitch:
                case AdvanceReason.PassBall:
                    // Steals, wild pitches and passed balls need CheckTiming to be set, or reading
                    // .Value throws.
                    values.Add((int)CheckTiming.Value);//6
                    break;
                case AdvanceReason.Obstraction:
                    values.Add(RelatedBatter);//6
                    // Obstruction needs Fielder to be set.
                    values.Add((int)Fielder.Value);//7
                    break;
                case AdvanceReason.Sissaku:
                    // Always writes exactly 9 flow entries, so BallFlow must hold at least 9, or
                    // indexing throws.
                    for (int i = 0; i < 9; i++)//6~14
                    {
                        values.Add((int)BallFlow[i]);
                    }
                    values.Add(ErrorFlowIndex);//15
                    break;
                case AdvanceReason.Soukyuu:
                    for (int i = 0; i < 9; i++)//6~14
                    {
                        values.Add((int)BallFlow[i]);
                    }
                    break;
                case AdvanceReason.Honruida_ExtraAdv:
                case AdvanceReason.NormalAdvance:
                    values.Add(RelatedBatter);//6
                    values.Add(NotRBIs);//7
                    break;
                default:
                    break;
            }

            // A null nullable field is joined as an empty field.
            return string.Join(",", values);
        }

        /// <summary>
        /// Short label such as an advance of +1 followed by the reason text.
        /// </summary>
        public override string GetShortDescription()
        {
            return string.Format("進塁+{0} ({1})", AdvNum, reasonToString());
        }

        private string reasonToString()
        {
            switch (Reason)
            {
                case AdvanceReason.NormalAdvance:
                    return string.Format("{0}番打者による", RelatedBatter);
                case AdvanceReason.Honruida_ExtraAdv:
                    return "本塁打者生還";
                case AdvanceReason.Steal:
                    return "盗塁";
                case AdvanceReason.WildPitch:
                    return "暴投";
                case AdvanceReason.PassBall:
                    return "捕手後逸";
                case AdvanceReason.Obstraction:
                    return "走塁妨害";
                case AdvanceReason.Sissaku:
                    return "失策";
                case AdvanceReason.Soukyuu:
                    return "送球間";
                default:
                    return "その他";
            }
        }

        /// <summary>
        /// Reads the layout ToRecordString writes. Any parse or index failure is turned into an
        /// InvalidOperationException.
        /// </summary>
        private void initialize(string[] recordValues)
        {
            try
            {
                Reason = (AdvanceReason)int.Parse(recordValues[2]);//2
                AdvNum = int.Parse(recordValues[3]);//3
                Continue = bool.Parse(recordValues[4]);//4
                IsEarnedRun = recordValues[5].ToNullableBool();//5

                switch (Reason)
                {
                    case AdvanceReason.Steal:
                    case AdvanceReason.WildPitch:
                    case AdvanceReason.PassBall:
                        CheckTiming = (OccasionCase)int.Parse(recordValues[6]);
                        break;
                    case AdvanceReason.Obstraction:
                        RelatedBatter = int.Parse(recordValues[6]);//6
                        Fielder = (FieldPlayer)int.Parse(recordValues[7]);//7
                        break;
                    case AdvanceReason.Sissaku:
                        // Reads entries 6–14 and then the error index at 15. Both this reason and
                        // the next need at least 15 fields.
                        initializeBallFlow(recordValues, 6, 9);//6~14
                        ErrorFlowIndex = recordValues[15].Length == 0 ? (int?)null : int.Parse(recordValues[15]);//15
                        break;
                    case AdvanceReason.Soukyuu:
                        initializeBallFlow(recordValues, 6, 9);
                        break;
                    case AdvanceReason.Honruida_ExtraAdv:
                    case AdvanceReason.NormalAdvance:
                        RelatedBatter = int.Parse(recordValues[6]);//6
                        NotRBIs = bool.Parse(recordValues[7]);//7
                        break;
                    default:
                        break;
                }
            }
            catch (Exception)
            {
                throw new InvalidOperationException("Faild to initialize.");
            }
        }

        /// <summary>
        /// Appends to BallFlow without clearing it first, so each call adds length more entries.
        /// </summary>
        private void initializeBallFlow(string[] recordValues, int startIndex, int length)
        {
            for (int i = 0; i < length; i++)
            {
                BallFlow.Add((FieldPlayer)int.Parse(recordValues[i + startIndex]));
            }
        }

        #endregion
    }
}
