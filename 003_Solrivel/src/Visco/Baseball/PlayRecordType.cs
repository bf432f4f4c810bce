namespace Solrivel.Visco.Baseball
{
    /// <summary>プレーレコードの種類</summary>
    public enum PlayRecordType
    {
        /// <summary>見送りストライク</summary>
        StrikeLooking = 2,

        /// <summary>空振りストライク</summary>
        StrikeSwing = 3,

        /// <summary>ファウル</summary>
        Foul = 4,

        /// <summary>ボール</summary>
        Ball = 5,

        /// <summary>故意四球</summary>
        BallIntentional = 6,

        /// <summary>空振りバント</summary>
        BuntSwing = 9,

        /// <summary>ファウルバント</summary>
        BuntFoul = 10,

        /// <summary>死球</summary>
        DeadBall = 11,

        /// <summary>暴走死</summary>
        Runaway = 12,

        /// <summary>ボーク</summary>
        Balk = 13,

        /// <summary>走塁妨害</summary>
        Interfere = 14,

        /// <summary>ファウル成果</summary>
        FoulAttack = 16,

        /// <summary>送球ミス</summary>
        MissOrder = 17,

        /// <summary>野手妨害</summary>
        DefInterfere = 18,

        /// <summary>進塁</summary>
        Advance = 19,

        /// <summary>アウト</summary>
        Out = 20,

        /// <summary>メンバチェンジ</summary>
        MemberChange = 21,

        /// <summary>敬遠</summary>
        Kakeen2 = 22,

        /// <summary>試合終了情報</summary>
        GameSetInfo = 23,

        /// <summary>タイブレーク情報</summary>
        Tiebreak = 24,

        /// <summary>ゲームセット</summary>
        GameSet = 25,
    }
}
