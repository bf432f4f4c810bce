using System.Collections.Generic;
using System.Globalization;
using Solrivel.Visco.Baseball;
using Xunit;

namespace Solrivel.Tests
{
    public class StatsTests
    {
        [Fact]
        public void MergeAddsTheOtherStats()
        {
            var a = new BattingStats { Dasuu = 4, Anda = 2 };
            var b = new BattingStats { Dasuu = 3, Anda = 1, Daten = 2 };

            a.Merge(b);

            Assert.Equal((7, 3, 2), (a.Dasuu, a.Anda, a.Daten));
            Assert.Equal((3, 1), (b.Dasuu, b.Anda));
        }

        [Fact]
        public void TotalsStringGivesTheStatsBack()
        {
            var stats = new BattingStats { Siai = 1, Daseki = 5, Dasuu = 4, Anda = 2, Honruida = 1, Ruida = 5, FourBall = 1, TokutenkenDasuu = 2, TokutenkenAnda = 1 };
            stats.UpdateRatio();

            var back = new BattingStats();
            back.FromString(stats.ToString());

            Assert.Equal(stats.ToString(), back.ToString());
            Assert.Equal((4, 2, 0.5, 1.25, 0.6), (back.Dasuu, back.Anda, back.DaRitu, back.TyoudaRitu, back.SyuturuiRitu));
        }

        [Fact]
        public void TotalsStringKeepsItsFieldsInACommaDecimalCulture()
        {
            var saved = CultureInfo.CurrentCulture;
            CultureInfo.CurrentCulture = new CultureInfo("de-DE");
            try
            {
                var batting = new BattingStats { Dasuu = 4, Anda = 1, TokutenkenDasuu = 2, TokutenkenAnda = 1 };
                batting.UpdateRatio();
                var pitching = new PitchingStats { BougyoRitu = 2.25 };
                var battingBack = new BattingStats();
                var pitchingBack = new PitchingStats();

                battingBack.FromString(batting.ToString());
                pitchingBack.FromString(pitching.ToString());

                Assert.Equal((0.25, 0.5, 1, 2.25), (battingBack.DaRitu, battingBack.TokutenkendaRitu, battingBack.TokutenkenAnda, pitchingBack.BougyoRitu));
            }
            finally
            {
                CultureInfo.CurrentCulture = saved;
            }
        }

        [Fact]
        public void OnlyAReliefWinIsASavePoint()
        {
            var gameSet = new PlayRecordGameSetInfo { WinningPitcher = "A" };
            var complete = new List<Player> { new Player { Name = "A" } };
            var relief = new List<Player> { new Player { Name = "B" }, new Player { Name = "A" } };

            StatsHelper.SetPitchersStats(complete, 3, 1, true, gameSet);
            StatsHelper.SetPitchersStats(relief, 3, 1, true, gameSet);

            Assert.Equal((1, 1, 0), (complete[0].PitchingStats.Kantou, complete[0].PitchingStats.Syouri, complete[0].PitchingStats.SavePoint));
            Assert.Equal((1, 1), (relief[1].PitchingStats.Syouri, relief[1].PitchingStats.SavePoint));
        }

        [Fact]
        public void ASubstituteGivenItsPositionLaterCountsAsPlayed()
        {
            var set = new PlayerListSet();

            set.MemberChange(new ChangingMember { Order = 3, Name = "B", MemberType = MemberChangeMode.PinchHitter });
            Assert.Empty(set.AllPlayers);
            set.MemberChange(new ChangingMember { Order = 3, Name = "B", Position = PlayerPosition.LeftFielder, MemberType = MemberChangeMode.ChangeFielder });

            Assert.Equal(new[] { "B" }, set.AllPlayers.ConvertAll(p => p.Name));
        }
    }
}
