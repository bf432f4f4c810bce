using System;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// Base data for a stats change: which item changed, and the optional amount it was counted up
    /// by.
    /// </summary>
    public class StatsChangedEventArgs : EventArgs
    {
        public StatsKey Key
        {
            get;
            set;
        }
        /// <summary>
        /// Null means the change carries no increment amount.
        /// </summary>
        public int? CountUp
        {
            get;
            set;
        }
    }

    /// <summary>
    /// The subclasses below differ only in which owner (player, team or half-inning) the change
    /// belongs to.
    /// </summary>
    public class BattingStatsChangedEventArgs : StatsChangedEventArgs
    {
        public Player Player
        {
            get;
            set;
        }
    }

    public class FieldingStatsChangedEventArgs : StatsChangedEventArgs
    {
        public Player Player
        {
            get;
            set;
        }
    }

    public class PitchingStatsChangedEventArgs : StatsChangedEventArgs
    {
        public Player Player
        {
            get;
            set;
        }
    }

    public class TeamBattingStatsChangedEventArgs : StatsChangedEventArgs
    {
        public Team Team
        {
            get;
            set;
        }
    }

    public class TeamFieldingStatsChangedEventArgs : StatsChangedEventArgs
    {
        public Team Team
        {
            get;
            set;
        }
    }

    public class HalfInningStatsChangedEventArgs : StatsChangedEventArgs
    {
        public HalfInning HalfInning
        {
            get;
            set;
        }
    }
}
