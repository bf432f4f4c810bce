using System;
using System.Linq;
using System.Text;
using System.Globalization;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// Pitching totals for one player, kept as named integer items plus a derived rate. BougyoRitu
    /// is not a declared item; it is filled by UpdateRatio or read back by FromString.
    /// </summary>
    public class PitchingStats : Stats
    {
        /// <summary>
        /// Derived rate, rounded to two decimals. UpdateRatio sets it; it is stored only as the
        /// last text field.
        /// </summary>
        public double BougyoRitu;
        /// <summary>
        /// Declares every item the properties below read and write, so no property is used before
        /// its key exists.
        /// </summary>
        public PitchingStats()
        {
            DeclareItem(StatsKey.Siai);
            DeclareItem(StatsKey.Kantou);
            DeclareItem(StatsKey.KoutaiKanryou);
            DeclareItem(StatsKey.SiaiTousyo);
            DeclareItem(StatsKey.HokaiSiai);
            DeclareItem(StatsKey.Mutokuten);
            DeclareItem(StatsKey.Musikyuu);
            DeclareItem(StatsKey.Syouri);
            DeclareItem(StatsKey.Haisen);
            DeclareItem(StatsKey.Save);
            DeclareItem(StatsKey.SavePoint);
            DeclareItem(StatsKey.Hikiwake);
            DeclareItem(StatsKey.Dasyasuu);
            DeclareItem(StatsKey.Dasuu);
            DeclareItem(StatsKey.BallCount);
            DeclareItem(StatsKey.ToukyuuKaisuu);
            DeclareItem(StatsKey.ToukyuuKaiHasuu);
            DeclareItem(StatsKey.Hianda);
            DeclareItem(StatsKey.Honruida);
            DeclareItem(StatsKey.Gida);
            DeclareItem(StatsKey.Gihi);
            DeclareItem(StatsKey.FourBall);
            DeclareItem(StatsKey.DeadBall);
            DeclareItem(StatsKey.Sansin);
            DeclareItem(StatsKey.Boutou);
            DeclareItem(StatsKey.Balk);
            DeclareItem(StatsKey.Sitten);
            DeclareItem(StatsKey.Zisekiten);
        }

        public int Siai { get { return _items[StatsKey.Siai]; } set { _items[StatsKey.Siai] = value; } }
        public int Kantou { get { return _items[StatsKey.Kantou]; } set { _items[StatsKey.Kantou] = value; } }
        public int KoutaiKanryou { get { return _items[StatsKey.KoutaiKanryou]; } set { _items[StatsKey.KoutaiKanryou] = value; } }
        public int SiaiTousyo { get { return _items[StatsKey.SiaiTousyo]; } set { _items[StatsKey.SiaiTousyo] = value; } }
        public int HokaiSiai { get { return _items[StatsKey.HokaiSiai]; } set { _items[StatsKey.HokaiSiai] = value; } }
        public int Mutokuten { get { return _items[StatsKey.Mutokuten]; } set { _items[StatsKey.Mutokuten] = value; } }
        public int Musikyuu { get { return _items[StatsKey.Musikyuu]; } set { _items[StatsKey.Musikyuu] = value; } }
        public int Syouri { get { return _items[StatsKey.Syouri]; } set { _items[StatsKey.Syouri] = value; } }
        public int Haisen { get { return _items[StatsKey.Haisen]; } set { _items[StatsKey.Haisen] = value; } }
        public int Save { get { return _items[StatsKey.Save]; } set { _items[StatsKey.Save] = value; } }
        public int SavePoint { get { return _items[StatsKey.SavePoint]; } set { _items[StatsKey.SavePoint] = value; } }
        public int Hikiwake { get { return _items[StatsKey.Hikiwake]; } set { _items[StatsKey.Hikiwake] = value; } }
        public int Dasyasuu { get { return _items[StatsKey.Dasyasuu]; } set { _items[StatsKey.Dasyasuu] = value; } }
        public int Dasuu { get { return _items[StatsKey.Dasuu]; } set { _items[StatsKey.Dasuu] = value; } }
        public int BallCount { get { return _items[StatsKey.BallCount]; } set { _items[StatsKey.BallCount] = value; } }
        public int ToukyuuKaisuu { get { return _items[StatsKey.ToukyuuKaisuu]; } set { _items[StatsKey.ToukyuuKaisuu] = value; } }
        public int ToukyuuKaiHasuu { get { return _items[StatsKey.ToukyuuKaiHasuu]; } set { _items[StatsKey.ToukyuuKaiHasuu] = value; } }
        public int Hianda { get { return _items[StatsKey.Hianda]; } set { _items[StatsKey.Hianda] = value; } }
        public int Honruida { get { return _items[StatsKey.Honruida]; } set { _items[StatsKey.Honruida] = value; } }
        public int Gida { get { return _items[StatsKey.Gida]; } set { _items[StatsKey.Gida] = value; } }
        public int Gihi { get { return _items[StatsKey.Gihi]; } set { _items[StatsKey.Gihi] = value; } }
        public int FourBall { get { return _items[StatsKey.FourBall]; } set { _items[StatsKey.FourBall] = value; } }
        public int DeadBall { get { return _items[StatsKey.DeadBall]; } set { _items[StatsKey.DeadBall] = value; } }
        public int Sansin { get { return _items[StatsKey.Sansin]; } set { _items[StatsKey.Sansin] = value; } }
        public int Boutou { get { return _items[StatsKey.Boutou]; } set { _items[StatsKey.Boutou] = value; } }
        public int Balk { get { return _items[StatsKey.Balk]; } set { _items[StatsKey.Balk] = value; } }
        public int Sitten { get { return _items[StatsKey.Sitten]; } set { _items[StatsKey.Sitten] = value; } }
        public int Zisekiten { get { return _items[StatsKey.Zisekiten]; } set { _items[StatsKey.Zisekiten] = value; } }

        /// <summary>
        /// Normalizes innings pitched, then computes the rate over a game of inningNum innings.
        /// </summary>
        public void UpdateRatio(int inningNum)
        {
            // Folds whole groups of three thirds into full innings, e.g. 5 innings and 4 thirds
            // become 6 innings and 1 third. The rate below stays the same either way, because it
            // counts total thirds.
            while (ToukyuuKaiHasuu >= 3)
            {
                ToukyuuKaisuu += 1;
                ToukyuuKaiHasuu -= 3;
            }

            // Total thirds pitched. When this is zero the rate is 0, which avoids a division by
            // zero.
            if (ToukyuuKaisuu * 3 + ToukyuuKaiHasuu > 0)
            {
                // Earned runs scaled to inningNum innings. Example: 2 earned runs, inningNum 9, 6
                // innings 1 third (19 thirds) gives 2*9*3/19 = 2.8421.
                BougyoRitu = (double)(Zisekiten * inningNum * 3) / (ToukyuuKaisuu * 3 + ToukyuuKaiHasuu);
                // Rounds half up to two decimals for non-negative values, e.g. 2.8421 becomes
                // 2.84.
                BougyoRitu = (Math.Truncate(BougyoRitu * 100 + 0.5)) / 100;
            }
            else
            {
                BougyoRitu = 0;
            }
        }

        /// <summary>
        /// Writes 29 comma-separated fields in a fixed order. FromString reads them by position, so
        /// both lists must change together.
        /// </summary>
        public override string ToString()
        {
            StringBuilder sb = new StringBuilder();
            char split = ',';
            sb.Append(Siai);
            sb.Append(split).Append(Kantou);
            sb.Append(split).Append(KoutaiKanryou);
            sb.Append(split).Append(SiaiTousyo);
            sb.Append(split).Append(HokaiSiai);
            sb.Append(split).Append(Mutokuten);
            sb.Append(split).Append(Musikyuu);
            sb.Append(split).Append(Syouri);
            sb.Append(split).Append(Haisen);
            sb.Append(split).Append(Save);
            sb.Append(split).Append(SavePoint);
            sb.Append(split).Append(Hikiwake);
            sb.Append(split).Append(Dasyasuu);
            sb.Append(split).Append(Dasuu);
            sb.Append(split).Append(BallCount);
            sb.Append(split).Append(ToukyuuKaisuu);
            sb.Append(split).Append(ToukyuuKaiHasuu);
            sb.Append(split).Append(Hianda);
            sb.Append(split).Append(Honruida);
            sb.Append(split).Append(Gida);
            sb.Append(split).Append(Gihi);
            sb.Append(split).Append(FourBall);
            sb.Append(split).Append(DeadBall);
            sb.Append(split).Append(Sansin);
            sb.Append(split).Append(Boutou);
            sb.Append(split).Append(Balk);
            sb.Append(split).Append(Sitten);
            sb.Append(split).Append(Zisekiten);
            // The rate goes last, at index 28. It is written in the invariant culture, the same
            // format double.Parse reads back.
            sb.Append(split).Append(BougyoRitu.ToString(CultureInfo.InvariantCulture));
            return sb.ToString();
        }

        /// <summary>
        /// Reads the layout that ToString writes. It needs at least 29 fields and throws on a
        /// missing or non-numeric field.
        /// </summary>
        public void FromString(string str)
        {
            var values = str.Split(',');

            Siai = int.Parse(values[0]);
            Kantou = int.Parse(values[1]);
            KoutaiKanryou = int.Parse(values[2]);
            SiaiTousyo = int.Parse(values[3]);
            HokaiSiai = int.Parse(values[4]);
            Mutokuten = int.Parse(values[5]);
            Musikyuu = int.Parse(values[6]);
            Syouri = int.Parse(values[7]);
            Haisen = int.Parse(values[8]);
            Save = int.Parse(values[9]);
            SavePoint = int.Parse(values[10]);
            Hikiwake = int.Parse(values[11]);
            Dasyasuu = int.Parse(values[12]);
            Dasuu = int.Parse(values[13]);
            BallCount = int.Parse(values[14]);
            ToukyuuKaisuu = int.Parse(values[15]);
            ToukyuuKaiHasuu = int.Parse(values[16]);
            Hianda = int.Parse(values[17]);
            Honruida = int.Parse(values[18]);
            Gida = int.Parse(values[19]);
            Gihi = int.Parse(values[20]);
            FourBall = int.Parse(values[21]);
            DeadBall = int.Parse(values[22]);
            Sansin = int.Parse(values[23]);
            Boutou = int.Parse(values[24]);
            Balk = int.Parse(values[25]);
            Sitten = int.Parse(values[26]);
            Zisekiten = int.Parse(values[27]);BougyoRitu = double.Parse(values[28], CultureInfo.InvariantCulture);
        }
    }
}
