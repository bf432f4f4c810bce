namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// プレー矛盾コード
    /// </summary>
    public enum PlayVarianceCode
    {
        /// <summary>三つのアウト</summary>
        ThreeOuts,

        /// <summary>走者重複</summary>
        RunnerRepeat,

        /// <summary>指定打順に打者不在</summary>
        NoBatterInTargetOrder,

        /// <summary>指定打順が前位の打者でない</summary>
        TargetOrderIsNotPrevBatter,

        /// <summary>指定打順に走者なし</summary>
        NoRunnerInTargetOrder,

        /// <summary>走者なしでの敬遠</summary>
        NoRunnerInKakeenPass,

        /// <summary>オーバーアドバンス</summary>
        OverAdvance,

        /// <summary>二ストライクでない</summary>
        NotTwoStrikes,

        /// <summary>初プレーでない／タイブレーク中でない</summary>
        IsNotFirstPlayOrStillTieBreak,

        /// <summary>本塁周り中</summary>
        IsHomeRunning,
    }
}
