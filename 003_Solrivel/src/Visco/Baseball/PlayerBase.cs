namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ポジションと名前を持つオブジェクト
    /// </summary>
    public class PlayerBase
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PlayerBase()
        {
            // intなので明示的に指定
            this.Order = 0; 
            // Empty strings, not null, so the Equals and IsNullOrEmpty checks elsewhere need no
            // null guard.
            this.Number = "";
            this.Name = "";
            this.Position = PlayerPosition.Undefined;
        }

        /// <summary>
        /// プロパティ: 打順
        /// </summary>
        public int Order { set; get; }

        /// <summary>
        /// プロパティ: 背番号
        /// </summary>
        public string Number { set; get; }

        /// <summary>
        /// プロパティ: 氏名
        /// </summary>
        public string Name { set; get; }

        /// <summary>
        /// プロパティ: ポジション
        /// </summary>
        public PlayerPosition Position
        {
            set;
            get;
        }

        /// <summary>
        /// プロパティ: ポジション（Int）
        /// </summary>
        /// <remarks>シリアライズ用に数値保存用のプロパティを用意</remarks>
        public int PositionInt
        {
            // Any int is accepted by the cast, even one with no defined enum member.
            set { this.Position = (PlayerPosition)value; }
            get { return (int)this.Position; }
        }
    }
}
