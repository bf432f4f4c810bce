using System;
using System.Collections.Generic;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// 試合終了後の成績設定を補助するメソッドを提供します。
    /// </summary>
    public class StatsHelper
    {
        /// <summary>
        /// 名前が一致する試合登録者を結合します。
        /// </summary>
        /// <param name="players">試合登録者を含むコレクション。</param>
        public static void MergeSameNamePlayers(List<Player> players)
        {
            // Compares each player with every later player and folds same-named entries into the
            // first occurrence. Names are compared ordinally, and a pair of null names also counts
            // as a match.
            for (int i = 0; i < players.Count; i++)
            {
                Player player = players[i];
                for (int j = i + 1; j < players.Count; j++)
                {
                    Player nextPlayer = players[j];

                    if (string.Equals(player.Name, nextPlayer.Name))
                    {
                        player.BattingStats.Merge(nextPlayer.BattingStats);
                        player.FieldingStats.Merge(nextPlayer.FieldingStats);
                        player.PitchingStats.Merge(nextPlayer.PitchingStats);
                        // The removed entry's totals are already merged into the first occurrence.
                        players.RemoveAt(j);
                        // Steps back so the entry that shifted into slot j is still checked.
                        j--;
                    }
                }
            }
        }

        /// <summary>
        /// 打者の成績を設定します。
        /// </summary>
        public static void SetBattersStats(List<Player> players)
        {
            // Marks one game appearance for every player in the list.
            foreach (Player player in players)
            {
                BattingStats batStats = player.BattingStats;
                batStats.Siai = 1;

                FieldingStats fieldStats = player.FieldingStats;
                // Caps fielding games at 1 for this single game, since merged players may have
                // summed to more than 1.
                if (fieldStats.Siai > 1)
                {
                    fieldStats.Siai = 1;
                }
                // Fielding chances are putouts plus assists plus errors. This must run after any
                // merge so the sum covers the combined totals.
                fieldStats.Syubikikai = fieldStats.Sisatu + fieldStats.Hosatu + fieldStats.Sissaku;
            }
        }

        /// <summary>
        /// 投手の成績を設定します。
        /// </summary>
        /// <param name="pitchers">投手。</param>
        /// <param name="ourScore">自チームの得点。</param>
        /// <param name="opponentScore">対戦相手チームの得点。</param>
        /// <param name="addSavePoint">セーブポイントを算出するかどうか示す値。</param>
        /// <param name="gsPrm">試合終了時の補助情報。</param>
        public static void SetPitchersStats(List<Player> pitchers, int ourScore, int opponentScore, bool addSavePoint, PlayRecordGameSetInfo gsPrm)
        {
            // Stays true until a pitcher who recorded at least one out has been processed. After
            // that, a later finishing pitcher gets no shutout credit.
            bool isFirstPitcher = true;

            // The list order is taken as the order of appearance: index 0 is credited with the
            // start and the last entry with finishing the game.
            for (int i = 0; i < pitchers.Count; i++)
            {
                Player pitcher = pitchers[i];
                PitchingStats pitStats = pitcher.PitchingStats;

                // Game credit needs at least one batter faced.
                if (pitStats.Dasyasuu > 0)
                {
                    pitStats.Siai = 1;
                }

                if (pitchers.Count == 1)
                {
                    pitStats.Kantou = 1;
                }

                if (pitchers.Count > 1 && i == pitchers.Count - 1)
                {
                    pitStats.KoutaiKanryou = 1;
                }

                if (pitchers.Count > 1 && i == 0)
                {
                    pitStats.SiaiTousyo = 1;
                }

                // Compares whole innings as stored, before UpdateRatio folds any thirds into them.
                if (pitStats.ToukyuuKaisuu >= 9)
                {
                    pitStats.HokaiSiai = 1;
                }

                // A shutout goes to a complete-game pitcher, or to the finisher only when no
                // earlier pitcher recorded an out.
                if (pitStats.Kantou == 1 || (pitStats.KoutaiKanryou == 1 && isFirstPitcher != false))
                {
                    if (ourScore > 0 && opponentScore == 0)
                    {
                        pitStats.Mutokuten = 1;
                    }
                }

                if (pitStats.Kantou == 1 && pitStats.FourBall == 0 && pitStats.DeadBall == 0)
                {
                    pitStats.Musikyuu = 1;
                }

                if (pitStats.Kantou == 1 || pitStats.KoutaiKanryou == 1)
                {
                    if (ourScore == opponentScore)
                    {
                        pitStats.Hikiwake = 1;
                    }
                }

                // Without game-end info, no win, loss, save or save point is assigned.
                if (gsPrm != null)
                {
                    // The name must match the recorded pitcher, and the team must also have
                    // actually won. The same rule applies to losses below.
                    if (string.Equals(pitcher.Name, gsPrm.WinningPitcher) && ourScore > opponentScore)
                    {
                        pitStats.Syouri = 1;
                    }

                    if (string.Equals(pitcher.Name, gsPrm.LosingPitcher) && ourScore < opponentScore)
                    {
                        pitStats.Haisen = 1;
                    }

                    if (pitStats.Kantou == 1 || pitStats.KoutaiKanryou == 1)
                    {
                        if (gsPrm.GotSave && ourScore > opponentScore)
                        {
                            pitStats.Save = 1;
                        }
                    }

                    // Must stay after the save and win steps, because it reads the Save and Syouri
                    // values set just above. A relief win also counts as a save point.
                    if (addSavePoint)
                    {
                        if (pitStats.Save == 1 || (pitStats.SiaiTousyo == 0 && pitStats.Kantou == 0 && pitStats.Syouri == 1))
                        {
                            pitStats.SavePoint = 1;
                        }
                    }

                }

                // Cleared only after this pitcher's own checks, so it affects later pitchers only.
                if (pitStats.ToukyuuKaisuu > 0 || pitStats.ToukyuuKaiHasuu > 0)
                {
                    isFirstPitcher = false;
                }
            }
        }
    }
}
