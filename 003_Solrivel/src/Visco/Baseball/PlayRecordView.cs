namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// プレイ記録ビューデータ
    /// </summary>
    public class PlayRecordView
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PlayRecordView()
        {
            this.BeforeCounts = new BallCounts();
            this.AfterCounts = new BallCounts();
            this.BeforeRun = new RunContext();
            this.AfterRun = new RunContext();
            this.HasRelatedAdvance = false;
            this.IsRelatedAdvance = false;
        }

        /// <summary>
        /// プロパティ: 無効ビューであるか
        /// </summary>
        public bool IsInvalid { get; set; }

        /// <summary>
        /// プロパティ: プレイ記録
        /// </summary>
        public PlayRecord Record { get; set; }

        /// <summary>
        /// プロパティ: プレイ記録のインデックス
        /// </summary>
        public int RecordIndex { get; set; }

        /// <summary>
        /// プロパティ: プレイ結果
        /// </summary>
        public PlayResult PlayResult { get; set; }

        /// <summary>
        /// プロパティ: 進塁により事象が発生した場合の、進塁プレイに紐づく前の判定のインデックス
        /// </summary>
        public int RelatedAdvanceIndex { get; set; }

        /// <summary>
        /// プロパティ: 進塁により事象が発生した場合の、攻撃結果時に次の進塁プレイがあるか
        /// </summary>
        public bool HasRelatedAdvance { get; set; }

        /// <summary>
        /// プロパティ: 進塁により事象が発生した場合の、進塁プレイであるか
        /// </summary>
        public bool IsRelatedAdvance { get; set; }

        /// <summary>
        /// プロパティ: 対象打順
        /// </summary>
        public int BattingOrder { get; set; }

        /// <summary>
        /// プロパティ: 対象がバッターであるか
        /// </summary>
        public bool TargetIsBatter { get; set; }

        /// <summary>
        /// プロパティ: 前のバッターの打順
        /// </summary>
        public int? PreviousBatter { get; set; }

        /// <summary>
        /// プロパティ: バッターの打順
        /// </summary>
        public int? Batter
        {
            get
            {
                if (BattingOrder == 0)
                {
                    // Order 0 means no batter, as with game set records.
                    return null;
                }
                if (!TargetIsBatter)
                {
                    return null;
                }
                // A repeated batter order returns null, so consecutive pitches to one batter show
                // the order only on the first row.
                if (PreviousBatter != null && PreviousBatter.Value == BattingOrder)
                {
                    return null;
                }
                return BattingOrder;
            }
        }
        
        /// <summary>
        /// プロパティ: ランナーの打順
        /// </summary>
        public int? Runner
        {
            get
            {
                if (BattingOrder == 0)
                {
                    return null;
                }
                if (TargetIsBatter)
                {
                    return null;
                }
                return BattingOrder;
            }
        }

        /// <summary>
        /// プロパティ: プレイの簡易記録文字列
        /// </summary>
        public string PlayDesc { get; set; }

        /// <summary>
        /// プロパティ: プレイ前のカウント
        /// </summary>
        public BallCounts BeforeCounts { get; set; }

        /// <summary>
        /// プロパティ: プレイ後のカウント
        /// </summary>
        public BallCounts AfterCounts { get; set; }

        /// <summary>
        /// プロパティ: プレイ前のランナー状況
        /// </summary>
        public RunContext BeforeRun { get; set; }

        /// <summary>
        /// プロパティ: プレイ後のランナー状況
        /// </summary>
        public RunContext AfterRun { get; set; }

    }
}
