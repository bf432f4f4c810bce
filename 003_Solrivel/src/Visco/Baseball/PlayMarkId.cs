/*
 * Numbers each kind of mark that can be placed on a play, from outs and pitch results to runner
 * lines, player numbers and game-end marks. Every member carries an explicit value, and the values
 * run without gaps from 1 to 48. Out1 to Out3 take the values 1 to 3, so an out count of n equals
 * the integer of the matching Out member. No member has the value 0, so default(PlayMarkId) names
 * no mark.
 */
namespace Solrivel.Visco.Baseball
{
    /// <summary>マークの種類の識別子</summary>
    public enum PlayMarkId
    {
        /// <summary>１アウト</summary>
        Out1 = 1,

        /// <summary>２アウト</summary>
        Out2 = 2,

        /// <summary>３アウト</summary>
        Out3 = 3,

        /// <summary>得点</summary>
        Score = 4,

        /// <summary>帰還</summary>
        Leave = 5,

        /// <summary>チェンジ（攻守交代）</summary>
        Change = 6,

        /// <summary>打者背番号</summary>
        BatterNo = 7,

        /// <summary>守備(防御)背番号</summary>
        DefenseNo = 8,

        /// <summary>小守背番号</summary>
        SmallDefenseNo = 9,

        /// <summary>野手進塁(ベースライン)</summary>
        BaseLine = 10,

        /// <summary>
        /// Value 11 lies between BaseLine and InfieldHit; because each number is written out,
        /// inserting or reordering members here shifts no other value.
        /// </summary>
        AdvanceArrow = 11,

        /// <summary>内野安打</summary>
        InfieldHit = 12,

        /// <summary>バント安打</summary>
        BuntHit = 13,

        /// <summary>
        /// ContinueLine and ContinueCuv take the adjacent values 14 and 15.
        /// </summary>
        ContinueLine = 14,

        ContinueCuv = 15,

        /// <summary>三振</summary>
        StruckOut = 16,

        /// <summary>四球</summary>
        FourBall = 17,

        /// <summary>敬遠</summary>
        Keien = 18,

        /// <summary>
        /// Shares its name with PlayRecordType.DeadBall but not its number (19 here, 11 there), so
        /// casting the integer between the two enums gives a different member; likewise
        /// PlayRecordType.Ball is 5, which cast to PlayMarkId gives Leave.
        /// </summary>
        DeadBall = 19,

        /// <summary>バント失敗</summary>
        BuntFailure = 20,

        /// <summary>暴走</summary>
        Runaway = 21,

        /// <summary>
        /// Timing takes 22, directly before Steal at 23.
        /// </summary>
        Timing = 22,

        /// <summary>盗塁</summary>
        Steal = 23,

        /// <summary>ワイルドピッチ</summary>
        WildPitch = 24,

        /// <summary>パスボール</summary>
        PassBall = 25,

        /// <summary>ボーク</summary>
        Balk = 26,

        /// <summary>打撃妨害</summary>
        Obstruction = 27,

        /// <summary>走塁妨害</summary>
        Interfere = 28,

        /// <summary>見送りストライク</summary>
        StrikeLooking = 29,

        /// <summary>空振りストライク</summary>
        StrikeSwing = 30,

        /// <summary>ファウル</summary>
        Foul = 31,

        /// <summary>ボール</summary>
        Ball = 32,

        /// <summary>故意四球</summary>
        BallIntentional = 33,

        /// <summary>空振りバント</summary>
        BuntSwing = 34,

        /// <summary>ファウルバント</summary>
        BuntFoul = 35,

        /// <summary>ファウル成果</summary>
        FoulAttack = 36,

        /// <summary>送球ミス</summary>
        MissOrder = 37,

        /// <summary>打者表示</summary>
        Batter = 38,

        /// <summary>投手表示</summary>
        Pitcher = 39,

        /// <summary>ボール行路（青）</summary>
        BlueLine = 40,

        /// <summary>ボール行路（赤）</summary>
        RedLine = 41,

        /// <summary>代走</summary>
        PinchRunner = 42,

        /// <summary>ゲームセット</summary>
        GameSet = 43,

        /// <summary>×印（小）</summary>
        SmallBatu = 44,

        /// <summary>×印（大）</summary>
        BigBatu = 45,

        /// <summary>三振（K）</summary>
        StruckOutK = 46,

        /// <summary>
        /// FoulError sits at 47, between StruckOutK and TieBreakRunner; a new member needs an
        /// unused number, since C# accepts two names with the same value without error.
        /// </summary>
        FoulError = 47,

        /// <summary>タイブレークランナー</summary>
        TieBreakRunner = 48,
    }
}
