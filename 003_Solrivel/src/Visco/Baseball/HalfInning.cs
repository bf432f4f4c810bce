namespace Solrivel.Visco.Baseball {
	/// <summary>
	/// 表裏を一まとめにしたオブジェクト
	/// </summary>
	public class HalfInning {
		public HalfInning(){
			Stats = new HalfInningStats();
		}

		/// <summary>
		/// 0スタートの回数
		/// </summary>
		public int TimesOfInning{
			get; set;
		}

		/// <summary>
		/// 表かどうか
		/// </summary>
		public bool IsTop{
			get; set;
		}

		/// <summary>
		/// 表裏を文字列で返す
		/// </summary>
		/// <value>The top or bottom string.</value>
		public string TopOrBottomString
		{
			get { return IsTop ? "表" : "裏"; }
		}

		public int InitialBattingOrder {
			get; set;
		}

		public HalfInningStats Stats{
			get; set;
		}

		public bool IsGameSetted {
			get; set;
		}

		/// <summary>
		/// ディープコピー
		/// </summary>
		public HalfInning Clone(){
			// MemberwiseClone copies the value properties; Stats is a reference, so it is cloned
			// separately and the copy does not share counters with this object.
			var obj = (HalfInning)this.MemberwiseClone();
			obj.Stats = (HalfInningStats)Stats.Clone();
			return obj;
		}
	}
}
