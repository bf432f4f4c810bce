/*
 * Holds one player's fielding totals in the Stats item dictionary and derives a single
 * three-decimal fielding rate. UpdateRatio must run after the counts change. ToString and
 * FromString exchange the same eight comma-separated fields in the same order, with the rate last
 * in the invariant culture.
 */
using System;
using System.Text;
using System.Globalization;

namespace Solrivel.Visco.Baseball {
	/// <summary>
	/// 守備記録
	/// </summary>
	public class FieldingStats : Stats {
		public FieldingStats() {
			DeclareItem(StatsKey.Siai);
			DeclareItem(StatsKey.Syubikikai);
			DeclareItem(StatsKey.Sisatu);
			DeclareItem(StatsKey.Hosatu);
			DeclareItem(StatsKey.Sissaku);
			DeclareItem(StatsKey.Hoitu);
			DeclareItem(StatsKey.Sankaninzuu);
		}

		//基体守備
		public int Siai { get { return _items[StatsKey.Siai]; } set { _items[StatsKey.Siai] = value; } }
		public int Syubikikai { get { return _items[StatsKey.Syubikikai]; } set { _items[StatsKey.Syubikikai] = value; } }
		public int Sisatu { get { return _items[StatsKey.Sisatu]; } set { _items[StatsKey.Sisatu] = value; } }
		public int Hosatu { get { return _items[StatsKey.Hosatu]; } set { _items[StatsKey.Hosatu] = value; } }
		public int Sissaku { get { return _items[StatsKey.Sissaku]; } set { _items[StatsKey.Sissaku] = value; } }
		public int Hoitu { get { return _items[StatsKey.Hoitu]; } set { _items[StatsKey.Hoitu] = value; } }
		public int Sankaninzuu { get { return _items[StatsKey.Sankaninzuu]; } set { _items[StatsKey.Sankaninzuu] = value; } }

		//派生
		public double SyubiRitu;


		/// <summary>
		/// 率項目を再計算する
		/// </summary>
		public void UpdateRatio() {
			//守備率
			if (Sisatu + Hosatu + Sissaku > 0) {
				// The fielding rate is successful chances over total chances. Sisatu 120, Hosatu
				// 30 and Sissaku 4 give 150 / 154 = 0.97402, which rounds half up to 0.974. With
				// no chances at all the rate is 0.
				SyubiRitu = (double)(Sisatu + Hosatu) / (double)(Sisatu + Hosatu + Sissaku);
				SyubiRitu = Math.Truncate(SyubiRitu * 1000 + 0.5) / 1000;
			}
			else {
				SyubiRitu = 0;
			}
		}

		public override string ToString() {
			var sb = new StringBuilder();
			char c = ',';
			sb.Append(Siai);
			sb.Append(c).Append(Syubikikai);
			sb.Append(c).Append(Sisatu);
			sb.Append(c).Append(Hosatu);
			sb.Append(c).Append(Sissaku);
			sb.Append(c).Append(Hoitu);
			sb.Append(c).Append(Sankaninzuu);
			sb.Append(c).Append(SyubiRitu.ToString(CultureInfo.InvariantCulture));
			return sb.ToString();
		}

		public void FromString(string str) {
			// Reads indices 0 to 7 by position, so fewer than eight fields throws before the rate
			// is set. The rate is restored as stored, not recomputed.
			var value = str.Split(',');
			Siai = int.Parse(value[0]);
			Syubikikai = int.Parse(value[1]);
			Sisatu = int.Parse(value[2]);
			Hosatu = int.Parse(value[3]);
			Sissaku = int.Parse(value[4]);
			Hoitu = int.Parse(value[5]);
			Sankaninzuu = int.Parse(value[6]);
			SyubiRitu = double.Parse(value[7], CultureInfo.InvariantCulture);
		}
	}
}
