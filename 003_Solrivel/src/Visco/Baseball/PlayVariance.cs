/*
 * Describes rule violations found while splitting a play, each one a PlayVariance carrying a code.
 * Each helper in PlayVarianceHelper checks one condition against the context and returns a new
 * PlayVariance when the condition fails, or null when it holds, so callers can collect the
 * non-null results. PlayResult.IsValid is false whenever its Variances list is non-empty.
 */
namespace Solrivel.Visco.Baseball {
	/// <summary>
	/// プレーとしておかしい状況を表すもの
	/// </summary>
	public class PlayVariance {
		public PlayVariance() { }
		public PlayVariance(PlayVarianceCode code) {
			Code = code;
		}

		public PlayVarianceCode Code {
			get; set;
		}
	}

	/// <summary>
	/// プレー分割に必要な条件
	/// </summary>
	public static class PlayVarianceHelper {

		/// <summary>
		/// アウトカウントが3つ以上になってはならない
		/// </summary>
		public static PlayVariance ThreeOuts(PlayContext context, PlayRecord record) {
			if (context.Out >= 3) {
				return new PlayVariance(PlayVarianceCode.ThreeOuts);
			}
			return null;
		}

		/// <summary>
		/// 記録と文脈の打者要素が異なることは出来ない
		/// </summary>
		public static PlayVariance NoBatterInTargetOrder(PlayContext context, PlayRecord record) {
			if (context.BattingOrder != record.BattingOrder) {
				return new PlayVariance(PlayVarianceCode.NoBatterInTargetOrder);
			}
			return null;
		}

		/// <summary>
		/// 記録の打者が直前の打者でなければならない
		/// </summary>
		public static PlayVariance TargetOrderIsNotPrevBatter(PlayContext context, PlayRecord record) {
			// Compares against the order one step back from the context's current order, as
			// returned by GetPreviousOrder(1).
			if (context.GetPreviousOrder(1) != record.BattingOrder) {
				return new PlayVariance(PlayVarianceCode.TargetOrderIsNotPrevBatter);
			}
			return null;
		}

		/// <summary>
		/// 記録の打順の走者が塁上にいなければならない
		/// </summary>
		public static PlayVariance NoRunnerInTargetOrder(PlayContext context, PlayRecord record) {
			Player runner = context.RunnerByOrder(record.BattingOrder);
			if (runner == null) {
				return new PlayVariance(PlayVarianceCode.NoRunnerInTargetOrder);
			}
			return null;
		}

		/// <summary>
		/// 同じ塁に複数の走者がいてはならない
		/// </summary>
		public static PlayVariance RunnerRepeat(PlayContext context) {
			// Only base numbers 1, 2 and 3 are checked, so base 4 never raises this variance.
			for (int i = 1; i < 4; ++i) {
				if (context.RunnersByBase(i).Count > 1) {
					return new PlayVariance(PlayVarianceCode.RunnerRepeat);
				}
			}
			return null;
		}

		/// <summary>
		/// 指定された塁に走者がいなければならない
		/// </summary>
		public static PlayVariance NoRunnerInKakeenPass(PlayContext context, PlayRecordKakeen2 record) {
			foreach (var rp in record.RunnerPinchFlows) {
				// NumOfBase is Runner plus 1, so a flow with Runner 0 checks base 1. The first
				// flow with an empty base returns, and an empty flow list passes.
				if (context.RunnersByBase(rp.NumOfBase).Count == 0) {
					return new PlayVariance(PlayVarianceCode.NoRunnerInKakeenPass);
				}
			}
			return null;
		}

		/// <summary>
		/// 本塁を越えて進塁してはならない
		/// </summary>
		public static PlayVariance OverAdvance(PlayContext context, PlayRecordAdvance record) {
			int numOfBase = context.Run.GetNumOfBase(record.BattingOrder);
			// A total of 4 is the furthest allowed. A runner at 2 advancing 2 reaches 4 and
			// passes, while advancing 3 gives 5 and raises OverAdvance.
			if (numOfBase + record.AdvNum > 4) {
				return new PlayVariance(PlayVarianceCode.OverAdvance);
			}
			return null;
		}

		/// <summary>
		/// 2ストライクでなければならない
		/// </summary>
		public static PlayVariance NotTwoStrikes(PlayContext context) {
			// Exactly two strikes are required, so a count of 0, 1 or any other value fails.
			if (context.Strike != 2) {
				return new PlayVariance(PlayVarianceCode.NotTwoStrikes);
			}
			return null;
		}

		/// <summary>
		/// 初球であり、タイブレーク中でないこと
		/// </summary>
		public static PlayVariance IsNotFirstPlayOrStillTieBreak(PlayContext context) {
			if (!context.IsFirstPlay || context.IsInTieBreak) {
				return new PlayVariance(PlayVarianceCode.IsNotFirstPlayOrStillTieBreak);
			}
			return null;
		}

		/// <summary>
		/// 本塁打処理中であってはならない
		/// </summary>
		public static PlayVariance IsHomeRunning(PlayContext context) {
			if (context.IsHomeRunning) {
				return new PlayVariance(PlayVarianceCode.IsHomeRunning);
			}
			return null;
		}
	}
}
