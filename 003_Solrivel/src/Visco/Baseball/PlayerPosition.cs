namespace Solrivel.Visco.Baseball
{
    /// <summary>選手ポジション</summary>
    public enum PlayerPosition
    {
        /// <summary>未定義</summary>
        Undefined = 0,

        /// <summary>投手</summary>
        Pitcher = 1,

        /// <summary>捕手</summary>
        Catcher = 2,

        /// <summary>一塁手</summary>
        FirstBaseman = 3,

        /// <summary>二塁手</summary>
        SecondBaseman = 4,

        /// <summary>三塁手</summary>
        ThirdBaseman = 5,

        /// <summary>遊撃手</summary>
        Shortstop = 6,

        /// <summary>左翼手</summary>
        LeftFielder = 7,

        /// <summary>中堅手</summary>
        CenterFielder = 8,

        /// <summary>右翼手</summary>
        RightFielder = 9,

        /// <summary>指名打者</summary>
        DesignatedHitter = 10,
    }
}
