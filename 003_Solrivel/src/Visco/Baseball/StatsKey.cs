/*
 * Numbers each item of an individual player's statistics, grouped in order as a game count,
 * batting items, pitching items and fielding items. Values run without gaps from 0 to 48, so the
 * 49 items map one-to-one onto the integers in that range. Because Siai has the value 0, an unset
 * StatsKey such as default(StatsKey) reads as Siai rather than as a missing item.
 */
namespace Solrivel.Visco.Baseball
{
    /// <summary>個人成績別の成績項目コード</summary>
    public enum StatsKey
    {
        /// <summary>試合数</summary>
        Siai = 0,
        /// <summary>打席</summary>
        Daseki = 1,
        /// <summary>打数</summary>
        Dasuu = 2,
        /// <summary>得点</summary>
        Tokuten = 3,
        /// <summary>安打</summary>
        Anda = 4,
        /// <summary>2塁打</summary>
        Niruida = 5,
        /// <summary>3塁打</summary>
        Sanruida = 6,
        /// <summary>本塁打</summary>
        Honruida = 7,
        /// <summary>塁打</summary>
        Ruida = 8,
        /// <summary>打点</summary>
        Daten = 9,
        /// <summary>盗塁</summary>
        Tourui = 10,
        /// <summary>盗塁死</summary>
        Touruisi = 11,
        /// <summary>犠打</summary>
        Gida = 12,
        /// <summary>犠飛</summary>
        Gihi = 13,
        /// <summary>四球</summary>
        FourBall = 14,
        /// <summary>故意四球</summary>
        KoiFourBall = 15,
        /// <summary>死球</summary>
        DeadBall = 16,
        /// <summary>三振</summary>
        Sansin = 17,
        /// <summary>併殺打</summary>
        Heisatuda = 18,
        /// <summary>残塁</summary>
        Zanrui = 19,
        /// <summary>得点圏打数</summary>
        TokutenkenDasuu = 20,
        /// <summary>得点圏安打</summary>
        TokutenkenAnda = 21,
        /// <summary>完投</summary>
        Kantou = 22,
        /// <summary>
        /// KoutaiKanryou keeps 23 inside the block from Kantou (22) to Zisekiten (41), whose
        /// summaries describe pitching items.
        /// </summary>
        KoutaiKanryou = 23,
        /// <summary>投手試合数</summary>
        SiaiTousyo = 24,
        /// <summary>
        /// HokaiSiai takes 25, between SiaiTousyo (24) and Mutokuten, inside the same pitching
        /// block.
        /// </summary>
        HokaiSiai = 25,
        /// <summary>
        /// Mutokuten takes 26, directly before Musikyuu at 27.
        /// </summary>
        Mutokuten = 26,
        /// <summary>無四球</summary>
        Musikyuu = 27,
        /// <summary>勝利</summary>
        Syouri = 28,
        /// <summary>投手敗戦</summary>
        Haisen = 29,
        /// <summary>セーブ</summary>
        Save = 30,
        /// <summary>セーブポイント</summary>
        SavePoint = 31,
        /// <summary>勝敗引き分け</summary>
        Hikiwake = 32,
        /// <summary>投手打者対戦数</summary>
        Dasyasuu = 33,
        /// <summary>投手累積投球数(ALL)</summary>
        BallCount = 34,
        /// <summary>投手投球回数</summary>
        ToukyuuKaisuu = 35,
        /// <summary>投手投球回端数</summary>
        ToukyuuKaiHasuu = 36,
        /// <summary>投手被安打</summary>
        Hianda = 37,
        /// <summary>投手暴投</summary>
        Boutou = 38,
        /// <summary>投手ボーク</summary>
        Balk = 39,
        /// <summary>投手失点</summary>
        Sitten = 40,
        /// <summary>自責点</summary>
        Zisekiten = 41,
        /// <summary>守備機会</summary>
        Syubikikai = 42,
        /// <summary>刺殺</summary>
        Sisatu = 43,
        /// <summary>補殺</summary>
        Hosatu = 44,
        /// <summary>失策</summary>
        Sissaku = 45,
        /// <summary>捕逸</summary>
        Hoitu = 46,
        /// <summary>
        /// Sankaninzuu (47) sits in the closing block from Syubikikai (42) to Heisatu (48), whose
        /// summaries describe fielding items; Heisatu at 48 is the highest value in the enum.
        /// </summary>
        Sankaninzuu = 47,
        /// <summary>併殺</summary>
        Heisatu = 48,
    }
}
