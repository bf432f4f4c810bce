using System.Collections.Generic;

namespace Solrivel.Visco.Baseball {
	/// <summary>
	/// 分割結果記録
	/// </summary>
	public class PlayResult {
		public PlayResult() {
			Variances = new List<PlayVariance>();
			Drawings = new List<DrawingMethod>();
			StatsChanges = new List<StatsChangedEventArgs>();
		}

		/// <summary>
		/// このプレーが問題ないかを判定する
		/// </summary>
		public bool IsValid {
			// A play is valid only when there are no variances and no system error.
			get {return Variances.Count == 0 && !IsSystemError; }
		}

		/// <summary>
		/// プレー分割時にシステムエラーが発生した
		/// </summary>
		public bool IsSystemError {
			get; set;
		}

		/// <summary>
		/// プレーとして不正な場合に記録する
		/// </summary>
		public List<PlayVariance> Variances {
			get; set;
		}

		/// <summary>
		/// 描画指示
		/// </summary>
		public List<DrawingMethod> Drawings {
			get; set;
		}

		/// <summary>
		/// 記録の変更内容
		/// </summary>
		public List<StatsChangedEventArgs> StatsChanges {
			get; set;
		}

		/// <summary>
		/// 次へ進むかどうか
		/// </summary>
		public bool ToMoveNext {
			get; set;
		}
	}
}
