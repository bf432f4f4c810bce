using System;
using System.Linq;
using System.Text;
using System.Globalization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// Team fielding totals, plus a fielding rate derived from putouts, assists and errors.
    /// </summary>
    public class TeamFieldingStats : Stats
    {
        public double SyubiRitu;

        public TeamFieldingStats()
        {
            DeclareItem(StatsKey.Sisatu);
            DeclareItem(StatsKey.Hosatu);
            DeclareItem(StatsKey.Sissaku);
            DeclareItem(StatsKey.Boutou);
            DeclareItem(StatsKey.Hoitu);
            DeclareItem(StatsKey.Heisatu);
        }

        public int Sisatu { get { return _items[StatsKey.Sisatu]; } set { _items[StatsKey.Sisatu] = value; } }
        public int Hosatu { get { return _items[StatsKey.Hosatu]; } set { _items[StatsKey.Hosatu] = value; } }
        public int Sissaku { get { return _items[StatsKey.Sissaku]; } set { _items[StatsKey.Sissaku] = value; } }
        public int Boutou { get { return _items[StatsKey.Boutou]; } set { _items[StatsKey.Boutou] = value; } }
        public int Hoitu { get { return _items[StatsKey.Hoitu]; } set { _items[StatsKey.Hoitu] = value; } }
        public int Heisatu { get { return _items[StatsKey.Heisatu]; } set { _items[StatsKey.Heisatu] = value; } }

        public void UpdateRatio()
        {
            // Sets the rate to 0 when there are no chances, which avoids a division by zero.
            if (Sisatu + Hosatu + Sissaku > 0)
            {
                // Example: 24 putouts, 10 assists and 1 error give 34/35 = 0.9714, which rounds to
                // 0.971 below.
                SyubiRitu = (double)(Sisatu + Hosatu) / (Sisatu + Hosatu + Sissaku);
                SyubiRitu = (Math.Truncate(SyubiRitu * 1000 + 0.5) / 1000);
            }
            else
            {
                SyubiRitu = 0;
            }
        }

        /// <summary>
        /// Writes 7 fields, with the rate last at index 6. The order must match FromString.
        /// </summary>
        public override string ToString()
        {
            StringBuilder sb = new StringBuilder();
            char split = ',';
            sb.Append(Sisatu);
            sb.Append(split).Append(Hosatu);
            sb.Append(split).Append(Sissaku);
            sb.Append(split).Append(Boutou);
            sb.Append(split).Append(Hoitu);
            sb.Append(split).Append(Heisatu);
            sb.Append(split).Append(SyubiRitu.ToString(CultureInfo.InvariantCulture));
            return sb.ToString();
        }

        public void FromString(string str)
        {
            var values = str.Split(',');

            Sisatu = int.Parse(values[0]);
            Hosatu = int.Parse(values[1]);
            Sissaku = int.Parse(values[2]);
            Boutou = int.Parse(values[3]);
            Hoitu = int.Parse(values[4]);
            Heisatu = int.Parse(values[5]);SyubiRitu = double.Parse(values[6], CultureInfo.InvariantCulture);
        }
    }
}
