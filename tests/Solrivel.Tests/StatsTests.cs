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
    }
}
