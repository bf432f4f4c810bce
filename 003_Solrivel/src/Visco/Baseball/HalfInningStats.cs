/*
 * Declares six per-half-inning counters, each starting at 0, on top of the Stats dictionary. The
 * typed accessors are protected, so outside code reads and updates these counters by key through
 * GetValue, SetValue, CountUp and Merge. HalfInning.Clone copies them through Stats.Clone.
 */
namespace Solrivel.Visco.Baseball {
	/// <summary>
	/// 半イニング記録
	/// </summary>
	public class HalfInningStats : Stats {
		public HalfInningStats() {
			DeclareItem(StatsKey.Anda);
			DeclareItem(StatsKey.FourBall);
			DeclareItem(StatsKey.DeadBall);
			DeclareItem(StatsKey.Sissaku);
			DeclareItem(StatsKey.Tokuten);
			DeclareItem(StatsKey.BallCount);
		}

		//基体投球記録
		protected int Anda { get { return _items[StatsKey.Anda]; } set { _items[StatsKey.Anda] = value; } }
		protected int FourBall { get { return _items[StatsKey.FourBall]; } set { _items[StatsKey.FourBall] = value; } }
		protected int DeadBall { get { return _items[StatsKey.DeadBall]; } set { _items[StatsKey.DeadBall] = value; } }
		protected int Sissaku { get { return _items[StatsKey.Sissaku]; } set { _items[StatsKey.Sissaku] = value; } }
		protected int Tokuten { get { return _items[StatsKey.Tokuten]; } set { _items[StatsKey.Tokuten] = value; } }
		protected int BallCount { get { return _items[StatsKey.BallCount]; } set { _items[StatsKey.BallCount] = value; } }
	}
}
