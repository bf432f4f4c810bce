using System;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// ゲームセット
    /// </summary>
    public class PlayRecordGameSet : PlayRecord
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PlayRecordGameSet() : base(PlayRecordType.GameSet) { }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="type"></param>
        public PlayRecordGameSet(PlayRecordType type) : base(type) { }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="recordString"></param>
        public PlayRecordGameSet(string recordString)
            : this(recordString.Split(','))
        {
            if (recordString.Length == 0)
            {
                throw new ArgumentException("Specified string is empty.");
            }
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="recordValues"></param>
        public PlayRecordGameSet(string[] recordValues)
            : base(recordValues)
        {
            // The base constructor has already parsed batting order and set Type, through this
            // class's override, before initialize runs.
            initialize(recordValues);
        }

        /// <summary>
        /// プロパティ: 種別
        /// </summary>
        public override PlayRecordType Type
        {
            // Always reports GameSet whatever value was stored, because the override never writes
            // the base field.
            get { return PlayRecordType.GameSet; }
            set
            {
                // Only GameSet is accepted; the base constructor's assignment from the parsed
                // string throws here if the stored type is anything else.
                if (value != PlayRecordType.GameSet)
                {
                    throw new InvalidOperationException("Specified type is invalid.");
                }
            }
        }

        /// <summary>
        /// プロパティ: 記録文字列
        /// </summary>
        /// <returns></returns>
        public override string ToRecordString()
        {
            return base.ToRecordString();
        }

        /// <summary>
        /// プロパティ: 簡易記録文字列
        /// </summary>
        /// <returns></returns>
        public override string GetShortDescription()
        {
            return "ゲームセット";
        }

        /// <summary>
        /// 初期化
        /// </summary>
        /// <param name="recordValues"></param>
        private void initialize(string[] recordValues)
        {

        }
    }
}
