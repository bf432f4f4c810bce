using System;
using System.ComponentModel;
using System.Linq;
using HarmonyLib;
using Solrivel.Foundation;
using Solrivel.Visco.Baseball;
using Xunit;

// Collections run one after another, so the licence patch of the "Play" collection is never in
// place while LicenceTests (its own collection) runs.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Solrivel.Tests
{
    /// <summary>
    /// The only place that skips the licence check: a Harmony prefix on
    /// SolrivelLicenseManager.Validate, installed for the "Play" collection and removed after it.
    /// </summary>
    public sealed class LicencePatchFixture : IDisposable
    {
        private const string Id = "solrivel.tests.licence";
        private readonly Harmony _harmony = new Harmony(Id);

        public LicencePatchFixture()
        {
            _harmony.Patch(AccessTools.Method(typeof(SolrivelLicenseManager), nameof(SolrivelLicenseManager.Validate)),
                prefix: new HarmonyMethod(typeof(LicencePatchFixture), nameof(SkipValidate)));
        }

        private static bool SkipValidate(ref License __result)
        {
            __result = null;
            return false;
        }

        public void Dispose() => _harmony.UnpatchAll(Id);
    }

    [CollectionDefinition("Play")]
    public class PlayCollection : ICollectionFixture<LicencePatchFixture> { }

    /// <summary>Game set-up and records built as the add-in builds them.</summary>
    internal static class Game
    {
        /// <summary>Top of the 1st, order 1 up; both teams' nine starters hold positions 1-9 by order.</summary>
        public static PlayContext NewContext()
        {
            var context = new PlayContext();
            var lists = new PlayerListSets();
            for (int t = 0; t < 2; t++)
            {
                for (int i = 0; i < 9; i++)
                {
                    var p = lists[t].Current.Player[i];
                    p.Name = "P" + t + (i + 1);
                    p.Order = i + 1;
                    p.PositionInt = i + 1;
                    p.FieldingStats.Siai = 1;
                    lists[t].AllPlayers.Add(p);
                }
            }
            context.PlayerListSets = lists;
            context.Reset(1, 1, true);
            return context;
        }

        public static PlayRecordKakeen2 Kakeen(int order, KakeenResult result, params int[] flow)
        {
            var r = new PlayRecordKakeen2 { BattingOrder = order, Result = result };
            for (int i = 0; i < 9; i++) r.Flow.Add(i < flow.Length ? flow[i] : 0);
            r.ReturnFlow.AddRange(new[] { 0, 0 });
            return r;
        }

        public static PlayRecordAdvance Advance(int order, int advNum, int relatedBatter) =>
            new PlayRecordAdvance { BattingOrder = order, Reason = AdvanceReason.NormalAdvance, AdvNum = advNum, RelatedBatter = relatedBatter, NotRBIs = false };

        public static RunnerPinchFlow Pinch(int runnerIndex, int errorFlowIndex, params int[] flow) => new RunnerPinchFlow
        {
            Runner = runnerIndex,
            ErrorFlowIndex = errorFlowIndex,
            PinchFlow = Enumerable.Range(0, 9).Select(i => (FieldPlayer)(i < flow.Length ? flow[i] : 0)).ToArray(),
            OutType = OutType.ForceOut,
        };

        public static int Batting(PlayResult result, Player player, StatsKey key) =>
            result.StatsChanges.OfType<BattingStatsChangedEventArgs>().Where(e => e.Player == player && e.Key == key).Sum(e => e.CountUp ?? 0);
    }
}
