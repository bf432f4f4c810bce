using System;
using System.Linq;
using System.Text;
using System.Globalization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// Team batting totals, plus a batting average derived from hits and at-bats.
    /// </summary>
    public class TeamBattingStats : Stats
    {
        public double DaRitu;

        public TeamBattingStats()
        {
            DeclareItem(StatsKey.Dasuu);
            DeclareItem(StatsKey.Tokuten);
            DeclareItem(StatsKey.Anda);
            DeclareItem(StatsKey.Niruida);
            DeclareItem(StatsKey.Sanruida);
            DeclareItem(StatsKey.Honruida);
            DeclareItem(StatsKey.Ruida);
            DeclareItem(StatsKey.Daten);
            DeclareItem(StatsKey.Tourui);
            DeclareItem(StatsKey.Gida);
            DeclareItem(StatsKey.Gihi);
            DeclareItem(StatsKey.FourBall);
            DeclareItem(StatsKey.DeadBall);
            DeclareItem(StatsKey.Sansin);
            DeclareItem(StatsKey.Zanrui);
        }

        public int Dasuu { get { return _items[StatsKey.Dasuu]; } set { _items[StatsKey.Dasuu] = value; } }
        public int Tokuten { get { return _items[StatsKey.Tokuten]; } set { _items[StatsKey.Tokuten] = value; } }
        public int Anda { get { return _items[StatsKey.Anda]; } set { _items[StatsKey.Anda] = value; } }
        public int Niruida { get { return _items[StatsKey.Niruida]; } set { _items[StatsKey.Niruida] = value; } }
        public int Sanruida { get { return _items[StatsKey.Sanruida]; } set { _items[StatsKey.Sanruida] = value; } }
        public int Honruida { get { return _items[StatsKey.Honruida]; } set { _items[StatsKey.Honruida] = value; } }
        public int Ruida { get { return _items[StatsKey.Ruida]; } set { _items[StatsKey.Ruida] = value; } }
        public int Daten { get { return _items[StatsKey.Daten]; } set { _items[StatsKey.Daten] = value; } }
        public int Tourui { get { return _items[StatsKey.Tourui]; } set { _items[StatsKey.Tourui] = value; } }
        public int Gida { get { return _items[StatsKey.Gida]; } set { _items[StatsKey.Gida] = value; } }
        public int Gihi { get { return _items[StatsKey.Gihi]; } set { _items[StatsKey.Gihi] = value; } }
        public int FourBall { get { return _items[StatsKey.FourBall]; } set { _items[StatsKey.FourBall] = value; } }
        public int DeadBall { get { return _items[StatsKey.DeadBall]; } set { _items[StatsKey.DeadBall] = value; } }
        public int Sansin { get { return _items[StatsKey.Sansin]; } set { _items[StatsKey.Sansin] = value; } }
        public int Zanrui { get { return _items[StatsKey.Zanrui]; } set { _items[StatsKey.Zanrui] = value; } }

        /// <summary>
        /// Sets the average to 0 when there are no at-bats, which avoids a division by zero.
        /// </summary>
        public void UpdateRatio()
        {
            if (Dasuu > 0)
            {
                // Example: 7 hits in 30 at-bats gives 0.2333.
                DaRitu = (double)Anda / Dasuu;
                // Rounds half up to three decimals, e.g. 0.2333 becomes 0.233.
                DaRitu = (Math.Truncate(DaRitu * 1000 + 0.5) / 1000);
            }
            else
            {
                DaRitu = 0;
            }
        }

        /// <summary>
        /// Writes 16 fields, with the average last at index 15. The order must match FromString.
        /// </summary>
        public override string ToString()
        {
            StringBuilder sb = new StringBuilder();
            char split = ',';
            sb.Append(Dasuu);
            sb.Append(split).Append(Tokuten);
            sb.Append(split).Append(Anda);
            sb.Append(split).Append(Niruida);
            sb.Append(split).Append(Sanruida);
            sb.Append(split).Append(Honruida);
            sb.Append(split).Append(Ruida);
            sb.Append(split).Append(Daten);
            sb.Append(split).Append(Tourui);
            sb.Append(split).Append(Gida);
            sb.Append(split).Append(Gihi);
            sb.Append(split).Append(FourBall);
            sb.Append(split).Append(DeadBall);
            sb.Append(split).Append(Sansin);
            sb.Append(split).Append(Zanrui);
            sb.Append(split).Append(DaRitu.ToString(CultureInfo.InvariantCulture));
            return sb.ToString();
        }

        /// <summary>
        /// Needs at least 16 fields and throws on a missing or non-numeric field.
        /// </summary>
        public void FromString(string str)
        {
            var values = str.Split(',');

            Dasuu = int.Parse(values[0]);
            Tokuten = int.Parse(values[1]);
            Anda = int.Parse(values[2]);
            Niruida = int.Parse(values[3]);
            Sanruida = int.Parse(values[4]);
            Honruida = int.Parse(values[5]);
            Ruida = int.Parse(values[6]);
            Daten = int.Parse(values[7]);
            Tourui = int.Parse(values[8]);
            Gida = int.Parse(values[9]);
            Gihi = int.Parse(values[10]);
            FourBall = int.Parse(values[11]);
            DeadBall = int.Parse(values[12]);
            Sansin = int.Parse(values[13]);
            Zanrui = int.Parse(values[14]);DaRitu = double.Parse(values[15], CultureInfo.InvariantCulture);
        }
    }
}
