/*
 * Holds one player's batting totals in the Stats item dictionary and derives four three-decimal
 * rates from them. The constructor declares every key the typed properties read, so each getter
 * and setter maps straight onto a dictionary entry that starts at 0. UpdateRatio must be called
 * after the counts change, because nothing else refreshes the rate fields, which are plain
 * doubles. ToString and FromString form a matched comma-separated pair of 26 fields, with the
 * rates written and read in the invariant culture.
 */
using System;
using System.Text;
using System.Globalization;

namespace Solrivel.Visco.Baseball {
	/// <summary>
	/// 野手記録
	/// </summary>
	public class BattingStats : Stats {
		/// <summary>
		/// Each key is declared once through Dictionary.Add, so declaring a key twice throws. A
		/// property whose key is not declared here throws KeyNotFoundException on first access.
		/// </summary>
		public BattingStats() {
			DeclareItem(StatsKey.Siai);
			DeclareItem(StatsKey.Daseki);
			DeclareItem(StatsKey.Dasuu);
			DeclareItem(StatsKey.Tokuten);
			DeclareItem(StatsKey.Anda);
			DeclareItem(StatsKey.Niruida);
			DeclareItem(StatsKey.Sanruida);
			DeclareItem(StatsKey.Honruida);
			DeclareItem(StatsKey.Ruida);
			DeclareItem(StatsKey.Daten);
			DeclareItem(StatsKey.Tourui);
			DeclareItem(StatsKey.Touruisi);
			DeclareItem(StatsKey.Gida);
			DeclareItem(StatsKey.Gihi);
			DeclareItem(StatsKey.FourBall);
			DeclareItem(StatsKey.KoiFourBall);
			DeclareItem(StatsKey.DeadBall);
			DeclareItem(StatsKey.Sansin);
			DeclareItem(StatsKey.Heisatuda);
			DeclareItem(StatsKey.Zanrui);
			DeclareItem(StatsKey.TokutenkenDasuu);
			DeclareItem(StatsKey.TokutenkenAnda);
		}

		//基体打撃
		public int Siai { get { return _items[StatsKey.Siai]; } set { _items[StatsKey.Siai] = value; } }
		public int Daseki { get { return _items[StatsKey.Daseki]; } set { _items[StatsKey.Daseki] = value; } }
		public int Dasuu { get { return _items[StatsKey.Dasuu]; } set { _items[StatsKey.Dasuu] = value; } }
		public int Tokuten {
			get {
				return _items[StatsKey.Tokuten];
			}

			set {
				_items[StatsKey.Tokuten] = value;
			}
		}
		public int Anda { get { return _items[StatsKey.Anda]; } set { _items[StatsKey.Anda] = value; } }
		public int Niruida { get { return _items[StatsKey.Niruida]; } set { _items[StatsKey.Niruida] = value; } }
		public int Sanruida { get { return _items[StatsKey.Sanruida]; } set { _items[StatsKey.Sanruida] = value; } }
		public int Honruida { get { return _items[StatsKey.Honruida]; } set { _items[StatsKey.Honruida] = value; } }
		public int Ruida { get { return _items[StatsKey.Ruida]; } set { _items[StatsKey.Ruida] = value; } }
		public int Daten { get { return _items[StatsKey.Daten]; } set { _items[StatsKey.Daten] = value; } }
		public int Tourui { get { return _items[StatsKey.Tourui]; } set { _items[StatsKey.Tourui] = value; } }
		public int Touruisi { get { return _items[StatsKey.Touruisi]; } set { _items[StatsKey.Touruisi] = value; } }
		public int Gida { get { return _items[StatsKey.Gida]; } set { _items[StatsKey.Gida] = value; } }
		public int Gihi { get { return _items[StatsKey.Gihi]; } set { _items[StatsKey.Gihi] = value; } }
		public int FourBall { get { return _items[StatsKey.FourBall]; } set { _items[StatsKey.FourBall] = value; } }
		public int KoiFourBall { get { return _items[StatsKey.KoiFourBall]; } set { _items[StatsKey.KoiFourBall] = value; } }
		public int DeadBall { get { return _items[StatsKey.DeadBall]; } set { _items[StatsKey.DeadBall] = value; } }
		public int Sansin { get { return _items[StatsKey.Sansin]; } set { _items[StatsKey.Sansin] = value; } }
		public int Heisatuda { get { return _items[StatsKey.Heisatuda]; } set { _items[StatsKey.Heisatuda] = value; } }
		public int Zanrui { get { return _items[StatsKey.Zanrui]; } set { _items[StatsKey.Zanrui] = value; } }

		public int TokutenkenDasuu { get { return _items[StatsKey.TokutenkenDasuu]; } set { _items[StatsKey.TokutenkenDasuu] = value; } }
		public int TokutenkenAnda { get { return _items[StatsKey.TokutenkenAnda]; } set { _items[StatsKey.TokutenkenAnda] = value; } }

		//派生
		public double DaRitu;
		public double TyoudaRitu;
		public double SyuturuiRitu;
		public double TokutenkendaRitu;

		/// <summary>
		/// 率項目を再計算する
		/// </summary>
		public void UpdateRatio() {
			// Batting and slugging averages share the at-bat divisor, so both fall back to 0 when
			// there are no at-bats instead of dividing by zero.
			if (Dasuu > 0) {
				DaRitu = (double)Anda / (double)Dasuu;
				// Rounds half up to three decimals for the non-negative ratios used here. For 37
				// hits in 121 at-bats, 0.305785 times 1000 plus 0.5 is 306.285, which truncates to
				// 306 and is stored as 0.306. Every rate in this method uses the same step.
				DaRitu = Math.Truncate(DaRitu * 1000 + 0.5) / 1000;
				TyoudaRitu = (double)Ruida / (double)Dasuu;
				TyoudaRitu = Math.Truncate(TyoudaRitu * 1000 + 0.5) / 1000;
			} else {
				DaRitu = 0;
				TyoudaRitu = 0;
			}
			//出塁率
			int syuturuistd = Dasuu + FourBall + DeadBall + Gihi;
			// The divisor adds walks, hit-by-pitches and Gihi to at-bats, while the numerator adds
			// walks and hit-by-pitches to hits. For example, 30 hits, 100 at-bats, 10 walks, 2
			// hit-by-pitches and 3 Gihi give 42 / 115 = 0.3652, stored as 0.365.
			if (syuturuistd > 0) {
				SyuturuiRitu = (double)(Anda + FourBall + DeadBall) / (double)syuturuistd;
				SyuturuiRitu = Math.Truncate(SyuturuiRitu * 1000 + 0.5) / 1000;
			} else {
				SyuturuiRitu = 0;
			}

			//特点圏打率
			if (TokutenkenDasuu > 0) {
				// Uses only the TokutenkenDasuu and TokutenkenAnda pair, so this rate stays 0
				// until those counts are recorded, whatever the overall average is.
				TokutenkendaRitu = (double)TokutenkenAnda / (double)TokutenkenDasuu;
				TokutenkendaRitu = Math.Truncate(TokutenkendaRitu * 1000 + 0.5) / 1000;
			} else {
				TokutenkendaRitu = 0;
			}
		}

		public override string ToString() {
			var sb = new StringBuilder();
			char c = ',';

			// Field order is fixed and must match FromString's indices. The twenty counts from
			// Siai to Zanrui come first, then the four rates, with TokutenkenDasuu and
			// TokutenkenAnda last at positions 24 and 25.
			sb.Append(Siai);
			sb.Append(c).Append(Daseki);
			sb.Append(c).Append(Dasuu);
			sb.Append(c).Append(Tokuten);
			sb.Append(c).Append(Anda);
			sb.Append(c).Append(Niruida);
			sb.Append(c).Append(Sanruida);
			sb.Append(c).Append(Honruida);
			sb.Append(c).Append(Ruida);
			sb.Append(c).Append(Daten);
			sb.Append(c).Append(Tourui);
			sb.Append(c).Append(Touruisi);
			sb.Append(c).Append(Gida);
			sb.Append(c).Append(Gihi);
			sb.Append(c).Append(FourBall);
			sb.Append(c).Append(KoiFourBall);
			sb.Append(c).Append(DeadBall);
			sb.Append(c).Append(Sansin);
			sb.Append(c).Append(Heisatuda);
			sb.Append(c).Append(Zanrui);
			// The doubles are written in the invariant culture, so the decimal separator never
			// adds extra fields.
			sb.Append(c).Append(DaRitu.ToString(CultureInfo.InvariantCulture));
			sb.Append(c).Append(TyoudaRitu.ToString(CultureInfo.InvariantCulture));
			sb.Append(c).Append(SyuturuiRitu.ToString(CultureInfo.InvariantCulture));
			sb.Append(c).Append(TokutenkendaRitu.ToString(CultureInfo.InvariantCulture));
			sb.Append(c).Append(TokutenkenDasuu);
			sb.Append(c).Append(TokutenkenAnda);
			return sb.ToString();
		}

		public void FromString(string str) {
			// Reads indices 0 to 25 by position, and fields beyond 25 are ignored. A string with
			// fewer than 26 fields throws IndexOutOfRangeException partway through, after the
			// earlier properties have already been overwritten.
			var value = str.Split(',');
			Siai = int.Parse(value[0]);
			Daseki = int.Parse(value[1]);
			Dasuu = int.Parse(value[2]);
			Tokuten = int.Parse(value[3]);
			Anda = int.Parse(value[4]);
			Niruida = int.Parse(value[5]);
			Sanruida = int.Parse(value[6]);
			Honruida = int.Parse(value[7]);
			Ruida = int.Parse(value[8]);
			Daten = int.Parse(value[9]);
			Tourui = int.Parse(value[10]);
			Touruisi = int.Parse(value[11]);
			Gida = int.Parse(value[12]);
			Gihi = int.Parse(value[13]);
			FourBall = int.Parse(value[14]);
			KoiFourBall = int.Parse(value[15]);
			DeadBall = int.Parse(value[16]);
			Sansin = int.Parse(value[17]);
			Heisatuda = int.Parse(value[18]);
			Zanrui = int.Parse(value[19]);
			// Rates are restored as stored and UpdateRatio is not called here, so they agree with
			// the loaded counts only if they did when the string was written.
			DaRitu = double.Parse(value[20], CultureInfo.InvariantCulture);
			TyoudaRitu = double.Parse(value[21], CultureInfo.InvariantCulture);
			SyuturuiRitu = double.Parse(value[22], CultureInfo.InvariantCulture);
			TokutenkendaRitu = double.Parse(value[23], CultureInfo.InvariantCulture);
			TokutenkenDasuu = int.Parse(value[24]);
			TokutenkenAnda = int.Parse(value[25]);
		}
	}
}
