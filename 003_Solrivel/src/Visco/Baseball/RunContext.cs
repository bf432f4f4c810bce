using System;
using System.Collections.Generic;
using System.Linq;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ランナーの状況を保存するクラス
    /// </summary>
    public class RunContext
    {
        /// <summary>
        /// 塁数配列（どの打順がどの塁にいるか）
        /// </summary>
        private int[] _numOfBases;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public RunContext()
        {
            // One entry per batting order 1-9; 0 means not on base, and 1-3 are bases.
            _numOfBases = new int[9];
        }

        /// <summary>
        /// 打順に該当するランナーの現在塁数を取得する
        /// </summary>
        /// <param name="battingOrder"></param>
        /// <returns></returns>
        public int GetNumOfBase(int battingOrder)
        {
            // The order is 1-based; 0 or values above 9 throw IndexOutOfRangeException.
            return _numOfBases[battingOrder - 1];
        }

        /// <summary>
        /// 打順に該当するランナーの塁数を指定する
        /// </summary>
        /// <param name="battingOrder"></param>
        /// <param name="numOfBase"></param>
        public void SetNumOfBase(int battingOrder, int numOfBase)
        {
            _numOfBases[battingOrder - 1] = numOfBase;
        }

        /// <summary>
        /// 指定した塁のランナーの打順を、直近の打順から順に取得する
        /// </summary>
        /// <param name="numOfBase"></param>
        /// <param name="currentBattingOrder"></param>
        /// <returns></returns>
        public List<int> GetBattingOrdersOnBase(int numOfBase, int? currentBattingOrder = null)
        {
            List<int> orders = new List<int>();
            // Without a current order the search starts at 9, so orders are returned 9, 8, ... 1.
            int bo = 9;
            if (currentBattingOrder != null
                && currentBattingOrder > 0)
            {
                bo = currentBattingOrder.Value;
            }
            for (int i = 0; i <= 8; i++)
            {
                // Walks backward nine times with wraparound. Example: from 2 it checks 2, 1, 9, 8,
                // and on to 3, so the most recent batters come first.
                if (_numOfBases[bo - 1] == numOfBase)
                {
                    orders.Add(bo);
                }
                bo--;
                if (bo == 0)
                {
                    bo = 9;
                }
            }
            return orders;
        }

        /// <summary>
        /// 指定した塁上の、最も直近の打順を取得する
        /// </summary>
        /// <param name="numOfBase"></param>
        /// <returns></returns>
        public int? GetBattingOrderOnBase(int numOfBase)
        {
            for (int i = 0; i <= 8; i++)
            {
                // Scans from order 1 upward, so it returns the lowest order on that base, not the
                // most recent batter.
                if (_numOfBases[i] == numOfBase)
                {
                    return i + 1;
                }
            }
            return null;
        }

        /// <summary>
        /// 各塁数上にいるランナーのカウントを返す
        /// </summary>
        /// <returns></returns>
        public int[] GetRunnerCounts()
        {
            int[] counts = new int[3];
            for (int i = 0; i <= 8; i++)
            {
                int n = _numOfBases[i];
                // Only values 1-3 are expected; a value of 4 or more would overflow the three-slot
                // array.
                if (n > 0)
                {
                    counts[n - 1]++;
                }
            }
            return counts;
        }

        /// <summary>
        /// プロパティ: 同じ塁上に２つ以上のランナーがいるか
        /// </summary>
        public bool HasRepeatRunner
        {
            get
            {
                HashSet<int> bases = new HashSet<int>();
                for (int i = 0; i <= 8; i++)
                {
                    int n = _numOfBases[i];
                    if (n > 0)
                    {
                        if (bases.Contains(n))
                        {
                            return true;
                        }
                        bases.Add(n);
                    }
                }
                return false;
            }
        }

        /// <summary>
        /// プロパティ: いずれかの塁上にランナーがいるか
        /// </summary>
        public bool ExistsRunner
        {
            get
            {
                for (int i = 0; i <= 8; i++)
                {
                    if (_numOfBases[i] > 0)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        /// <summary>
        /// 指定した塁上にランナーが存在するか
        /// </summary>
        /// <param name="numOfBase"></param>
        /// <returns></returns>
        public bool ExistsRunnerOnBase(int numOfBase)
        {
            return GetBattingOrderOnBase(numOfBase) != null;
        }

        /// <summary>
        /// プロパティ: 二塁または三塁にランナーが存在するか
        /// </summary>
        public bool IsRunnersInScoringPosition
        {
            get { return ExistsRunnerOnBase(2) || ExistsRunnerOnBase(3); }
        }

        /// <summary>
        /// クローンする
        /// </summary>
        /// <returns></returns>
        public RunContext Clone()
        {
            RunContext cloned = (RunContext)MemberwiseClone();
            // The array copy keeps snapshot views independent of later base changes.
            cloned._numOfBases = (int[])this._numOfBases.Clone();
            return cloned;
        }
    }
}
