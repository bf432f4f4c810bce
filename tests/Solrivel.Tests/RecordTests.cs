using System.Collections.Generic;
using Solrivel.Visco.Baseball;
using Xunit;
using static Solrivel.Tests.Game;

namespace Solrivel.Tests
{
    [Collection("Play")]
    public class RecordTests
    {
        [Fact]
        public void RecordStringsGiveTheRecordsBack()
        {
            var kakeen = Kakeen(3, KakeenResult.Sissaku, 6);
            kakeen.Pass = 1;
            kakeen.ReturnFlow = new List<int> { 4, 3 };
            kakeen.ErrorFlow = 1;
            kakeen.IsEarnedRun = false;
            kakeen.RunnerPinchFlows.Add(Pinch(0, -1, 6, 4));
            var records = new PlayRecord[]
            {
                kakeen,
                Advance(1, 2, 3),
                new PlayRecordBall(PlayRecordType.BallIntentional) { BattingOrder = 4, IsEarnedRun = true },
                new PlayRecord(PlayRecordType.BuntFoul) { BattingOrder = 5 },
            };

            foreach (var record in records)
            {
                string text = record.ToRecordString();
                var back = PlayRecordHelper.GeneratePlayRecord(text);
                Assert.IsType(record.GetType(), back);
                Assert.Equal((record.Type, record.BattingOrder, text), (back.Type, back.BattingOrder, back.ToRecordString()));
            }
            var k = (PlayRecordKakeen2)PlayRecordHelper.GeneratePlayRecord(kakeen.ToRecordString());
            Assert.Equal((KakeenResult.Sissaku, 1, OutType.ForceOut, FieldPlayer.SecondBaseman),
                (k.Result, k.Pass, k.RunnerPinchFlows[0].OutType, k.RunnerPinchFlows[0].PinchFlow[1]));
        }

        // A runner's advance after a hit is linked to the hit's row.
        [Fact]
        public void ViewLinksTheRunnerAdvanceToTheHit()
        {
            var records = new List<PlayRecord>
            {
                Kakeen(1, KakeenResult.Itiruida, 7),
                Kakeen(2, KakeenResult.Itiruida, 8),
                Advance(1, 1, 2),
            };

            var views = PlayRecordViewHelper.GetViewRecords(NewContext(), records);

            Assert.Equal(3, views.Count);
            Assert.All(views, v => Assert.False(v.IsInvalid));
            Assert.Equal((true, 1), (views[2].IsRelatedAdvance, views[2].RelatedAdvanceIndex));
            Assert.Equal((false, true), (views[0].HasRelatedAdvance, views[1].HasRelatedAdvance));
            Assert.Equal((1, 2), (views[2].BeforeRun.GetNumOfBase(1), views[2].AfterRun.GetNumOfBase(1)));
        }
    }
}
