namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// プレーの対象の種別
    /// </summary>
    public enum PlayTargetKind
    {
        /// <summary>打者</summary>
        Batter,

        /// <summary>走者</summary>
        Runner,
    }
}
