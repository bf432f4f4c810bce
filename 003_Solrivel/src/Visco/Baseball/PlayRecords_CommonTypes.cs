namespace Solrivel.Visco.Baseball
{
    #region APIインターフェース
    /// <summary>送信可能な掛打結果列挙型。</summary>
    public enum KakeenResult
    {
        Itiruida,
        Niruida,
        Sanruida,
        Honruida,
        NaiyaAnda,
        BuntHit,
        Sissaku,
        Yasen,
        Safe,
        Gida,
        Gihi,
        Out,
        Foul,
        GidaSippai,
        GidaSippaiOut,
        FoulError,
        /// <summary>
        /// Fixed at 100, outside the 0-15 run, so new results can be appended without colliding.
        /// </summary>
        Honruida_ExtraAdv = 100,
    }

    /// <summary>送信可能な進塁理由。</summary>
    public enum AdvanceReason
    {
        NormalAdvance = 0,
        Steal = 1,
        WildPitch = 2,
        PassBall = 3,
        Obstraction = 4,
        Sissaku = 5,
        Soukyuu = 6,
        /// <summary>
        /// Shares the 100 code with the other Honruida_ExtraAdv members.
        /// </summary>
        Honruida_ExtraAdv = 100,
    }

    /// <summary>送信可能な進塁タイプ。</summary>
    public enum AdvanceType
    {
        // 掛打Ex
        Anda,
        NotAnda,
        Push,

        // 進塁系
        NormalAdvance,
        Balk,

        // 盗塁系
        Steal,

        // 暴投系
        WildPitch,
        WildPitchRunaway,

        // 捕逸系
        PassBall,
        PassBallRunaway,

        // 走塁妨害系
        Obstraction,

        // 失策系
        Sissaku,

        Runaway,
        Soukyuu,

        // 本塁打特別進塁
        Honruida_ExtraAdv = 100,

        // その他
        TieBreakRunner = 101,
    }

    /// <summary>アウトの種類。</summary>
    public enum OutType
    {
        /// <summary>キャッチ・アウト。</summary>
        CatchOut = 0,
        /// <summary>タッチ・アウト。</summary>
        TouchOut = 1,
        /// <summary>フォース・アウト。</summary>
        ForceOut = 2,
    }
    #endregion

    #region サーバーサイドから使用する列挙型

    public enum DrawingMethodType
    {
        DrawBallCount,
        DrawBallCountFoulError,
        DrawBallCountTimingMark,
        DrawRunnerAdvance,
        DrawRunnerOut,
        DrawScoreMark,
        DrawBattingResult,
        DrawRunawayResult,
        DrawDefInterfere,
        DrawMemberChange,
        DrawDoublePlay,
        DrawBatterLeave,
        DrawMoveNext,
        DrawOutCount,
        DrawGameSet,
    }

    public enum DrawingPosition
    {
        AutoPosition,
        First,              // position_1
        Second,             // position_2
        Third,              // position_3
        Home,               // position_4
        Center,             // "中央"
        Change,             // position_change
        BallCount,          // BallCountBackGround
        MemberChangeLine,   // 順位表線
        FielderName,        // 野手名
        BatterName,         // 打者名
        RunnerCircle1,      // 走者記号1
        RunnerCircle2,      // 走者記号2
        RunnerCircle3,      // 走者記号3
    }

    /// <summary>打球の最終落下地点を定義します。</summary>
    public enum DropPoint
    {
        /// <summary>
        /// Values follow no positional order, so persisted integers must keep these exact numbers.
        /// </summary>
        Center     = 0,

        Over       = 2,
        RightOver  = 3,
        Right      = 5,
        RightFront = 8,
        Front      = 7,
        LeftFront  = 6,
        Left       = 4,
        LeftOver   = 1,
    }

    public enum BallLineType
    {
        Grounder = 1,
        Fly      = 2,
        Liner    = 3,
        HomeRun  = 4,
        Pass     = 5,
    }

    /// <summary>ボールの落下地点を示す値を定義します。</summary>
    public enum BallLocation
    {
        Pitcher       = 1,
        Catcher       = 2,
        FirstBaseman  = 3,
        SecondBaseman = 4,
        ThirdBaseman  = 5,
        Shortstop     = 6,
        LeftFielder   = 7,
        CenterFielder = 8,
        RightFielder  = 9,

        ThirdShortHole   = 10,
        FirstSecondHole  = 11,
        LeftCenterGap    = 12,
        RightCenterGap   = 13,
    }

    /// <summary>メンバー交代の種類を定義します。</summary>
    public enum MemberChangeMode
    {
        StartingMember,
        PinchHitter,
        PinchRunner,
        ChangePitcher,
        ChangeFielder
    }

    /// <summary>守備の種類を定義します。</summary>
    public enum FieldPlayer
    {
        /// <summary>
        /// Values 1-9 are the fielders' scoring numbers; 0 is the empty flow slot.
        /// </summary>
        NONE          = 0,
        Pitcher       = 1,
        Catcher       = 2,
        FirstBaseman  = 3,
        SecondBaseman = 4,
        ThirdBaseman  = 5,
        Shortstop     = 6,
        LeftFielder   = 7,
        CenterFielder = 8,
        RightFielder  = 9,
        /// <summary>
        /// The add-in's pinch-play list item after the nine fielders (a runner reached safely); it
        /// ends a flow and is never stored in one.
        /// </summary>
        PinchRunner   = 10
    }

    public enum PlayKind
    {
        Other,
        StruckOut,
        WildPitch,
        PassBall
    }

    #endregion

    /// <summary>アウトに関する理由を示す値をもった型を表します。</summary>
    public enum OutReason
    {
        Touch,
        OverRun,
        StealOut,
        PickoffOut,
        DefInterfere
    }

    /// <summary>違反確認時機の種類を表します。</summary>
    public enum OccasionCase
    {
        Balk,
        Pitching,
        BeforeAfter,
        /// <summary>
        /// No timing is asked for (the first play, or a play whose timing is not checked): the add-in
        /// draws no timing mark for it.
        /// </summary>
        Action,
    }
}
