/*
 * Runs a PlayController through short sequences of PlayRecords on a context from NewContext and
 * checks the result of each Play call: its Drawings in order, its StatsChanges as read through
 * Batting, its validity and variances, and the counters left on the context. Each test builds its
 * own context and controller, so state carries over only between plays within one test. The order
 * of plays matters, because each play moves the batting order, bases, outs or count that the next
 * play is judged against. The Play collection makes xUnit run these tests one at a time with the
 * other tests in that collection.
 */
using System.Collections.Generic;
using System.Linq;
using Solrivel.Visco.Baseball;
using Xunit;
using static Solrivel.Tests.Game;

namespace Solrivel.Tests
{
    [Collection("Play")]
    public class PlayControllerTests
    {
        [Fact]
        public void StrikeAndBallDrawTheCountAndRaiseIt()
        {
            var context = NewContext();
            var pc = new PlayController(context);

            // A looking strike and then a ball, both to batter 1, leave a 1-1 count with the same
            // batter still up.
            var strike = pc.Play(new PlayRecord(PlayRecordType.StrikeLooking) { BattingOrder = 1 });
            var ball = pc.Play(new PlayRecordBall { BattingOrder = 1 });

            var s = Assert.IsType<DrawBallCount>(Assert.Single(strike.Drawings));
            // Each count drawing fills only the field for the pitch it records and leaves the
            // other null.
            Assert.Equal((PlayRecordType.StrikeLooking, 1, (int?)1, (int?)null), (s.PlayRecordType, s.BattingOrder, s.Strike, s.Ball));
            var b = Assert.IsType<DrawBallCount>(Assert.Single(ball.Drawings));
            Assert.Equal((PlayRecordType.Ball, (int?)null, (int?)1), (b.PlayRecordType, b.Strike, b.Ball));
            Assert.Equal((1, 1, 1), (context.Strike, context.Ball, context.BattingOrder));
            // Both pitches add to the pitcher's BallCount, so it ends at 2 even though only one of
            // them is a ball.
            Assert.Equal(2, context.Pitcher.PitchingStats.BallCount);
            Assert.Contains(ball.StatsChanges.OfType<PitchingStatsChangedEventArgs>(), e => e.Key == StatsKey.BallCount && e.Player == context.Pitcher);
        }

        [Fact]
        public void SingleWithRunnerOnSecondScoresTheRunnerAndCreditsTheBatter()
        {
            var context = NewContext();
            var pc = new PlayController(context);
            pc.Play(Kakeen(1, KakeenResult.Niruida, 8));
            var runner = context.BattingPlayers.GetPlayerByOrder(1);
            var batter = context.BattingPlayers.GetPlayerByOrder(2);

            // The hit and the runner's advance are separate Play calls. The hit draws the batter's
            // own one-base advance and the move to the next batter. The runner's advance is
            // recorded later, with batter 2 given as Because.
            var hit = pc.Play(Kakeen(2, KakeenResult.Itiruida, 7));
            var adv = pc.Play(Advance(1, 2, 2));

            Assert.Equal(new[] { DrawingMethodType.DrawBattingResult, DrawingMethodType.DrawRunnerAdvance, DrawingMethodType.DrawMoveNext },
                hit.Drawings.Select(d => d.Type).ToArray());
            var batterAdv = (DrawRunnerAdvance)hit.Drawings[1];
            Assert.Equal((2, AdvanceType.Anda, 1), (batterAdv.BattingOrder, batterAdv.AdvType, batterAdv.AdvNum));
            Assert.True(hit.ToMoveNext);
            Assert.Equal(1, Batting(hit, batter, StatsKey.Anda));
            Assert.Equal(1, Batting(hit, batter, StatsKey.TokutenkenAnda));

            var runnerAdv = Assert.IsType<DrawRunnerAdvance>(Assert.Single(adv.Drawings));
            Assert.Equal((1, AdvanceType.NormalAdvance, 2, 2, true), (runnerAdv.BattingOrder, runnerAdv.AdvType, runnerAdv.AdvNum, runnerAdv.Because, runnerAdv.EarnedRun));
            // Daten for the batter and Tokuten for the runner appear in the advance's
            // StatsChanges, not in the hit's.
            Assert.Equal(1, Batting(adv, batter, StatsKey.Daten));
            Assert.Equal(1, Batting(adv, runner, StatsKey.Tokuten));
            Assert.Equal(1, context.Pitcher.PitchingStats.Zisekiten);
            Assert.Equal((1, 1, 0), (context.Scores[0], context.HalfInning.Stats.GetValue(StatsKey.Tokuten), context.Run.GetNumOfBase(1)));
            // BattingOrder is already 3, because the hit's ToMoveNext passed play on to the next
            // batter.
            Assert.Equal((1, 3), (context.Run.GetNumOfBase(2), context.BattingOrder));
        }

        [Fact]
        public void ThirdOutEndsTheHalfInning()
        {
            var context = NewContext();
            var pc = new PlayController(context);
            // One runner reaches, then two outs, so batter 4's out is the third.
            pc.Play(Kakeen(1, KakeenResult.Itiruida, 7));
            pc.Play(Kakeen(2, KakeenResult.Out, 6, 3));
            pc.Play(Kakeen(3, KakeenResult.Out, 6, 3));

            var third = pc.Play(Kakeen(4, KakeenResult.Out, 6, 3));
            // Once the half inning has ended, any further play is refused with a single ThreeOuts
            // variance and draws nothing.
            var next = pc.Play(new PlayRecordBall { BattingOrder = 5 });

            Assert.True(third.IsValid);
            Assert.Equal(3, third.Drawings.OfType<DrawOutCount>().Single().OutCount);
            Assert.IsType<DrawMoveNext>(third.Drawings.Last());
            Assert.Equal(1, Batting(third, context.BattingPlayers.GetPlayerByOrder(1), StatsKey.Zanrui));
            Assert.True(context.IsEnd);
            Assert.False(next.IsValid);
            Assert.Equal(PlayVarianceCode.ThreeOuts, Assert.Single(next.Variances).Code);
            Assert.Empty(next.Drawings);
        }

        // Two clean runner force-outs, then the batter safe on an error in the
        // return throw. The double play was drawn twice.
        [Fact]
        public void DoublePlayBeforeAnErrorIsDrawnOnce()
        {
            var context = NewContext();
            var pc = new PlayController(context);
            pc.Play(Kakeen(1, KakeenResult.Itiruida, 7));
            pc.Play(Kakeen(2, KakeenResult.Itiruida, 8));
            pc.Play(Advance(1, 1, 2));

            // Pass, ReturnFlow, ErrorFlow and the two RunnerPinchFlows describe the fielding.
            // DrawDoublePlay must appear exactly once and name batting orders 1 and 2, with two
            // outs left on the context.
            var play = Kakeen(3, KakeenResult.Sissaku, 6);
            play.Pass = 2;
            play.ReturnFlow = new List<int> { 4, 3 };
            play.ErrorFlow = 1;
            play.RunnerPinchFlows.Add(Pinch(1, -1, 6, 5));
            play.RunnerPinchFlows.Add(Pinch(0, -1, 5, 4));
            var result = pc.Play(play);

            Assert.True(result.IsValid);
            Assert.Equal(new[] { 1, 2 }, Assert.Single(result.Drawings.OfType<DrawDoublePlay>()).BattingOrders);
            Assert.Equal((2, 1), (context.Out, context.Run.GetNumOfBase(3)));
        }

        // After a plain home run the next pitch was refused as "home running".
        [Fact]
        public void PlainHomeRunDoesNotHoldBackTheNextPitch()
        {
            var context = NewContext();
            var pc = new PlayController(context);

            // A bases-empty home run scores the batter at once, so IsHomeRunning is already false
            // and batter 2's pitch is accepted.
            var hr = pc.Play(Kakeen(1, KakeenResult.Honruida, 7));
            var next = pc.Play(new PlayRecordBall { BattingOrder = 2 });

            Assert.Equal((1, 1), (Batting(hr, context.BattingPlayers.GetPlayerByOrder(1), StatsKey.Tokuten), context.Scores[0]));
            Assert.False(context.IsHomeRunning);
            Assert.True(next.IsValid);
        }

        // After a foul error the batter singled; the flag stayed set, so the next batter's out
        // took the runner's out chance off again and a run after the third out chance was earned.
        [Fact]
        public void FoulErrorOutChanceStaysWithTheBatterWhoReachesBase()
        {
            var context = NewContext();
            var pc = new PlayController(context);
            // Batter 1 has a foul error and then singles in the same turn at bat, and two outs
            // follow.
            pc.Play(Kakeen(1, KakeenResult.FoulError, 3));
            pc.Play(Kakeen(1, KakeenResult.Itiruida, 7));
            pc.Play(Kakeen(2, KakeenResult.Out, 6, 3));
            pc.Play(Kakeen(3, KakeenResult.Out, 6, 3));

            // Batter 4 is credited with Tokuten for the home run, while the pitcher's Zisekiten
            // stays at 0.
            var hr = pc.Play(Kakeen(4, KakeenResult.Honruida, 7));

            Assert.Equal(1, Batting(hr, context.BattingPlayers.GetPlayerByOrder(4), StatsKey.Tokuten));
            Assert.Equal(0, context.Pitcher.PitchingStats.Zisekiten);
            pc.Play(Kakeen(5, KakeenResult.FoulError, 3));
            Assert.Equal(2, context.EarnedRun.NumOfOutChance);
        }
    }
}
